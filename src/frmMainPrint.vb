''' <summary>
''' Prints a vehicle's cost data for a chosen period as tables and charts, through a PrintDocument
''' whose PrintPage handler runs once per page. Choosing a period recomputes the start and end dates
''' and rebuilds every print table. Loading the form restores the section checkboxes from
''' MainOptions, and closing it writes them back. Each PrintPage call draws the header and page
''' number, then works through the sections in a fixed order: category overview, full cost table,
''' fuel chart, cost chart, mileage chart, comparison chart. Per-section finished flags, the row
''' cursor IndexRow and the vertical cursor Y_Start are kept in fields, so a section cut off at the
''' page bottom resumes on the next call.
''' </summary>
Public Class frmMainPrint

    ''' <summary>
    ''' Filled whenever the period changes; used both as the range for all print tables and as the
    ''' text in the page header.
    ''' </summary>
    Public Property StartDate As Date
    Public Property EndDate As Date

    ''' <summary>
    ''' Rows of the full cost table. Print_Table prints it only when it has exactly five columns,
    ''' and it formats column 3 as an amount.
    ''' </summary>
    Dim TablePrintView As DataTable
    ''' <summary>
    ''' Category totals with three columns. Print_TableOverview adds up column 1, and the cost
    ''' overview chart draws from the same table.
    ''' </summary>
    Dim TablePrintViewCategSum As DataTable
    ''' <summary>
    ''' Shared by the fuel consumption chart and the mileage chart.
    ''' </summary>
    Dim TablePrintViewConsumption As DataTable
    ''' <summary>
    ''' Built once at load with one row per vehicle: a Boolean Selected column and a Name column.
    ''' </summary>
    Dim TablePrintViewCompVeh As DataTable

    ''' <summary>
    ''' Margins and paper size in the printer's page units. They are recomputed at the start of
    ''' every page, and width and height are swapped for landscape.
    ''' </summary>
    Dim BorderLeft, BorderRight, BorderTop, BorderBottom As Single
    Dim PrintHeight, PrintWidth As Single
    ''' <summary>
    ''' Header height expressed as a multiple of the bold font's line height.
    ''' </summary>
    Dim RelHeaderHeight As Single
    ''' <summary>
    ''' Each flag turns true once its section is fully printed, or at once if its checkbox is off. A
    ''' section starts only when every earlier flag is true, and printing ends when all six are
    ''' true.
    ''' </summary>
    Dim PrintTableOverviewFinished As Boolean
    Dim PrintTableFinished As Boolean
    Dim PrintGraphFuelConsFinished As Boolean
    Dim PrintGraphOverviewFinished As Boolean
    Dim PrintGraphMileageFinished As Boolean
    Dim PrintGraphVehCompFinished As Boolean

    Dim Brush_Gray As SolidBrush
    Dim PrintPen As Pen
    Dim PrintFont, PrintFontBold As Font
    Dim FontBrush As SolidBrush
    ''' <summary>
    ''' Zero-based page counter. It is printed as Page + 1, and the overview table prints its title
    ''' only while it is 0.
    ''' </summary>
    Dim Page As Integer
    ''' <summary>
    ''' Next data row to print. Both table routines share it, each resets it to 0 when it finishes,
    ''' and Print_Table reads 0 as starting its table fresh.
    ''' </summary>
    Dim IndexRow As Integer
    Dim X_Start As Single
    ''' <summary>
    ''' Vertical drawing position, carried from section to section and from one PrintPage call to
    ''' the next.
    ''' </summary>
    Dim Y_Start As Single
    Dim Rect_Header As Rectangle
    ''' <summary>
    ''' Body area between the header and the strip reserved for the page number.
    ''' </summary>
    Dim Rect_Table As Rectangle

#Region " Formular "

    ''' <summary>
    ''' SetLanguage_frmMainPrint runs before the period index is copied because it clears
    ''' cmbPeriod's items, which resets the selection. The copied index therefore lands on the
    ''' freshly added entries.
    ''' </summary>
    Private Sub frmMainPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim NewRow As DataRow = Nothing

        Call SetLanguage_frmMainPrint() 'richtige Sprache einstellen

        cmbPeriod.SelectedIndex = FormMain.cmbPeriod.SelectedIndex

        chkTableOverView.Checked = MainOptions.Check_PrintTableOverView
        chkTableAll.Checked = MainOptions.Check_PrintTable

        chkGraphFuelCons.Checked = MainOptions.Check_PrintGraphFuelCons
        chkGraphOverview.Checked = MainOptions.Check_PrintGraphOverview
        chkGraphMileage.Checked = MainOptions.Check_PrintGraphMileage
        chkGraphComp.Checked = MainOptions.Check_PrintGraphComp

        ' Called directly so the print tables are filled even when assigning SelectedIndex left
        ' the index unchanged and raised no event.
        Call cmbPeriod_SelectedIndexChanged(sender, e)

        ' Vehicles whose column 6 equals True start as Selected, and column 1 supplies the name.
        ' If TableVehicles is Nothing or empty, the table keeps its columns but has no rows.
        TablePrintViewCompVeh = New DataTable
        TablePrintViewCompVeh.Columns.Add("Selected")
        TablePrintViewCompVeh.Columns.Add("Name")
        ' The column type is set right after the columns are created, before any row exists, so
        ' every row stores a Boolean.
        TablePrintViewCompVeh.Columns(0).DataType = GetType(Boolean)
        If Not IsNothing(TableVehicles) Then
            If TableVehicles.Rows.Count > 0 Then
                For r As Integer = 0 To TableVehicles.Rows.Count - 1 Step +1
                    NewRow = TablePrintViewCompVeh.NewRow
                    If TableVehicles.Rows(r)(6) = True Then
                        NewRow(0) = True
                    Else
                        NewRow(0) = False
                    End If
                    NewRow(1) = TableVehicles.Rows(r)(1)
                    TablePrintViewCompVeh.Rows.Add(NewRow)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on every close, whether by Cancel or after printing, so the checkbox choices persist
    ''' either way.
    ''' </summary>
    Private Sub frmMainPrint_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainOptions.Check_PrintTableOverView = chkTableOverView.Checked
        MainOptions.Check_PrintTable = chkTableAll.Checked

        MainOptions.Check_PrintGraphFuelCons = chkGraphFuelCons.Checked
        MainOptions.Check_PrintGraphOverview = chkGraphOverview.Checked
        MainOptions.Check_PrintGraphMileage = chkGraphMileage.Checked
        MainOptions.Check_PrintGraphComp = chkGraphComp.Checked

    End Sub

#Region " Funktionen Formular "

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing happens unless the dialog returns OK. Print() then raises PrintPage until a page
    ''' sets HasMorePages to False, and closing the form afterwards also saves the checkbox states.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        ' Linking the dialog to prdMain lets the printer chosen in the dialog apply to this
        ' document.
        dlgPrintMain.Document = prdMain
        If dlgPrintMain.ShowDialog = Windows.Forms.DialogResult.OK Then

            Select Case MainOptions.Language
                Case "Deutsch"
                    ' The document name is a language prefix plus the default vehicle's name, and
                    ' any language other than English gets the German prefix.
                    prdMain.DocumentName = "Daten_" & Erm_FzgName(MainOptions.DefVehID)
                Case "English"
                    prdMain.DocumentName = "Data_" & Erm_FzgName(MainOptions.DefVehID)
                Case Else
                    prdMain.DocumentName = "Daten_" & Erm_FzgName(MainOptions.DefVehID)
            End Select

            prdMain.Print()

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' The dates must be determined first because every table built below is restricted to that
    ''' range.
    ''' </summary>
    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged

        ' Local intermediate table that exists only to derive the category sums.
        Dim TablePrintViewGraph As DataTable = Nothing

        Determine_StartEndDates(StartDate, EndDate, TableExpenses, cmbPeriod, True)

        Determine_TableViewMain(TablePrintView, StartDate, EndDate)

        'Daten fuer Graph "Kostenübersicht" und "Kraftstoffverbrauch" ermitteln
        Determine_TableShowGraphExpenses(TablePrintViewGraph, TableExpenses, StartDate, EndDate)

        ' The category totals are computed from the graph table filled just above, so that call
        ' must come first.
        Determine_TableCategorySum(TablePrintViewCategSum, TablePrintViewGraph)

        Determine_TableShowFuelConsumption(TablePrintViewConsumption, TableExpenses, StartDate, EndDate)

        'Vergleichsdaten ermitteln
        Determine_VehicleCompData(StartDate, EndDate, cmbPeriod)

    End Sub


    ''' <summary>
    ''' Es wird die richtige Sprache eingestellt
    ''' </summary>
    Private Sub SetLanguage_frmMainPrint()

        ' The four period entries are added in the same order for every language, so a given
        ' SelectedIndex means the same period regardless of language. Any unknown language falls
        ' back to German.
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Drucken..."
                lblPeriod.Text = "Zeitraum:"
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat")
                cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten")
                cmbPeriod.Items.Add("benutzerdefiniert")
                chkTableOverView.Text = "Tabelle Übersicht"
                chkTableAll.Text = "Tabelle gesamt"
                grpGraphic.Text = "Grafiken"
                chkGraphFuelCons.Text = "Kraftstoffverbrauch"
                chkGraphOverview.Text = "Kostenübersicht"
                chkGraphMileage.Text = "Wegstrecke"
                chkGraphComp.Text = "Fahrzeug Vergleich"
                btnCancel.Text = "Abbrechen"
                btnPrint.Text = "Drucken"
            Case "English"
                Me.Text = "Print..."
                lblPeriod.Text = "Period:"
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("selected month")
                cmbPeriod.Items.Add("selected year")
                cmbPeriod.Items.Add("all data")
                cmbPeriod.Items.Add("user defined")
                chkTableOverView.Text = "Table overview"
                chkTableAll.Text = "Table complete"
                grpGraphic.Text = "Charts"
                chkGraphFuelCons.Text = "Fuel consumption"
                chkGraphOverview.Text = "Cost overview"
                chkGraphMileage.Text = "Mileage"
                chkGraphComp.Text = "Vehicle comparison"
                btnCancel.Text = "Cancel"
                btnPrint.Text = "Print"
            Case Else
                Me.Text = "Drucken..."
                lblPeriod.Text = "Zeitraum:"
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat")
                cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten")
                cmbPeriod.Items.Add("benutzerdefiniert")
                chkTableOverView.Text = "Tabelle Übersicht"
                chkTableAll.Text = "Tabelle gesamt"
                grpGraphic.Text = "Grafiken"
                chkGraphFuelCons.Text = "Kraftstoffverbrauch"
                chkGraphOverview.Text = "Kostenübersicht"
                chkGraphMileage.Text = "Wegstrecke"
                chkGraphComp.Text = "Fahrzeug Vergleich"
                btnCancel.Text = "Abbrechen"
                btnPrint.Text = "Drucken"
        End Select

    End Sub


#End Region

#End Region


#Region " Drukern "

    ''' <summary>
    ''' Draws one page. It lays out the header and body rectangles from the page settings, then
    ''' hands the page to whichever sections are still unfinished, in their fixed order. The first
    ''' section that runs out of room leaves its flag false, and that blocks every later section
    ''' until the next page.
    ''' </summary>
    Private Sub prdMain_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prdMain.PrintPage

        Dim PrintText As String = ""
        Dim SkipLines As Boolean = False
        Dim Fehler, Gewicht As Single
        Dim ClipRectangle As New Rectangle(0, 0, 0, 0)

        ' The fonts, brushes and pen are recreated on every page and kept in fields for the table
        ' routines.
        PrintFont = New Font("Arial", 10, FontStyle.Regular)
        PrintFontBold = New Font("Arial", 10, FontStyle.Bold)
        FontBrush = New SolidBrush(Color.Black)
        Brush_Gray = New SolidBrush(Color.Gray)
        PrintPen = New Pen(Color.Black)
        ' A value of 2 gives one text line plus half a line of padding above and below.
        RelHeaderHeight = 2     'Kopfzeile: eine Zeile mit je einer halben Zeile Rand
        ' Line pitch used for rows, gaps and room checks: 1.2 times the text height. For example,
        ' a text height of 16 gives 19.2.
        Fehler = CSng(e.Graphics.MeasureString("X", PrintFont).Height * 1.2)

        'Papiergroesse ermitteln
        PrintWidth = prdMain.DefaultPageSettings.PaperSize.Width
        ' The paper size comes from prdMain.DefaultPageSettings rather than from the event's own
        ' page settings.
        PrintHeight = prdMain.DefaultPageSettings.PaperSize.Height

        'Papierrotation beachten
        If prdMain.DefaultPageSettings.Landscape = True Then
            ' In landscape the paper's width and height are swapped, so the layout below uses the
            ' long edge as the width.
            Gewicht = PrintWidth
            PrintWidth = PrintHeight
            PrintHeight = Gewicht
        End If

        'Randdaten ermitteln
        BorderLeft = prdMain.DefaultPageSettings.Margins.Left
        BorderRight = prdMain.DefaultPageSettings.Margins.Right
        BorderTop = prdMain.DefaultPageSettings.Margins.Top
        BorderBottom = prdMain.DefaultPageSettings.Margins.Bottom

        ''Kopfzeile
        Rect_Header.X = CInt(BorderLeft)
        Rect_Header.Y = CInt(BorderTop)
        ' Spans the full width between the left and right margins.
        Rect_Header.Width = CInt(PrintWidth - BorderLeft - BorderRight)
        Rect_Header.Height = CInt(e.Graphics.MeasureString("X", PrintFontBold).Height * RelHeaderHeight)

        ''Druckbereich
        Rect_Table.X = CInt(BorderLeft)
        ' The body starts below the header plus a gap of 2% of the page height.
        Rect_Table.Y = CInt(BorderTop + Rect_Header.Height + PrintHeight * 0.02)
        Rect_Table.Width = CInt(PrintWidth - BorderLeft - BorderRight)
        ' Besides the margins, the header and the 2% gap, the height leaves out 3% of the page
        ' height at the bottom, where the page number is drawn.
        Rect_Table.Height = CInt(PrintHeight - BorderTop - Rect_Header.Height - PrintHeight * 0.02 - BorderBottom - PrintHeight * 0.03)

        ClipRectangle.Width = Rect_Table.Width
        ' Every chart uses a fixed 378:736 height-to-width ratio. For example, a body width of 650
        ' gives CInt(650 * 378 / 736) = 334.
        ClipRectangle.Height = CInt(Rect_Table.Width * 378 / 736)

        '--- Kopfzeile schreiben ---
        Select Case MainOptions.Language
            Case "Deutsch"
                ' StartDate and EndDate are turned into text by Visual Basic's default
                ' Date-to-String conversion.
                PrintText = "Fahrzeug: " & Erm_FzgName(MainOptions.DefVehID) & " - " & "(" & StartDate & " - " & EndDate & ")"
            Case "English"
                PrintText = "Vehicle: " & Erm_FzgName(MainOptions.DefVehID) & " - " & "(" & StartDate & " - " & EndDate & ")"
            Case Else
                PrintText = "Fahrzeug: " & Erm_FzgName(MainOptions.DefVehID) & " - " & "(" & StartDate & " - " & EndDate & ")"
        End Select

        ' The gray box is filled first and its outline drawn over it. The text is then centered
        ' horizontally and vertically using the measured sizes.
        e.Graphics.FillRectangle(Brush_Gray, Rect_Header)
        e.Graphics.DrawRectangle(PrintPen, Rect_Header)
        e.Graphics.DrawString(PrintText, PrintFontBold, FontBrush, CSng(Rect_Header.Left + Rect_Header.Width / 2 - e.Graphics.MeasureString(PrintText, PrintFontBold).Width / 2), CSng(Rect_Header.Top + Rect_Header.Height / 2 - e.Graphics.MeasureString("X", PrintFontBold).Height / 2))

        Select Case MainOptions.Language
            Case "Deutsch"
                ' The page number sits 1% of the page height below Rect_Table, inside the reserved
                ' bottom strip.
                e.Graphics.DrawString("Seite " & CStr(Page + 1), PrintFont, FontBrush, BorderLeft, CSng(Rect_Table.Bottom + PrintHeight * 0.01))
            Case "English"
                e.Graphics.DrawString("Page " & CStr(Page + 1), PrintFont, FontBrush, BorderLeft, CSng(Rect_Table.Bottom + PrintHeight * 0.01))
            Case Else
                e.Graphics.DrawString("Seite " & CStr(Page + 1), PrintFont, FontBrush, BorderLeft, CSng(Rect_Table.Bottom + PrintHeight * 0.01))
        End Select


        '------ Tabelle Uebersicht drucken -------------
        If chkTableOverView.Checked = True Then
            If PrintTableOverviewFinished = False Then
                Call Print_TableOverview(PrintTableOverviewFinished, sender, e)
            End If
        Else
            ' An unchecked section is marked done at once so that the gates of the later sections
            ' can open.
            PrintTableOverviewFinished = True
        End If

        '------- Tabelle Gesamt drucken -------------
        If chkTableAll.Checked = True Then
            ' The full table waits until the overview has finished, because the two share Y_Start
            ' and IndexRow.
            If PrintTableOverviewFinished = True And PrintTableFinished = False Then
                Call Print_Table(PrintTableFinished, sender, e)
            End If
        Else
            PrintTableFinished = True
        End If


        ''------- Graphik Kraftstoffverbrauch drucken -------------
        If chkGraphFuelCons.Checked = True Then
            ' A chart starts only if the gap and a full chart still fit. For example, with Top
            ' 150, Height 800, chart height 334 and Fehler 19, Y_Start must be at most 150 + 800 -
            ' 334 - 38 = 578.
            If Y_Start <= (Rect_Table.Top + Rect_Table.Height - Rect_Table.Width * 378 / 736) - 2 * Fehler Then
                If Y_Start > Rect_Table.Top Then
                    ' The gap is added only when something is already drawn above on this page. At
                    ' the top of a page the chart starts flush.
                    Y_Start += 2 * Fehler     'etwas Abstand bei Folgegraphik
                End If

                ' The chart draws only when every earlier section is finished. Otherwise this page
                ' is still busy with a table, and the chart waits for a later call.
                If PrintTableOverviewFinished = True And PrintTableFinished = True And PrintGraphFuelConsFinished = False Then
                    ClipRectangle.X = CInt(X_Start)
                    ClipRectangle.Y = CInt(Y_Start)

                    Call PrintChart_FuelConsumption(e.Graphics, ClipRectangle, TablePrintViewConsumption)
                    ' Moves the cursor below the chart so the next chart's room check and gap
                    ' apply from there.
                    Y_Start += ClipRectangle.Height
                    PrintGraphFuelConsFinished = True
                End If
            Else
                ' Not enough room on this page. The cursor goes back to the top, and the flag
                ' stays false, so this chart is drawn at the top of the next page and later
                ' sections wait.
                Y_Start = Rect_Table.Top
            End If
        Else
            PrintGraphFuelConsFinished = True
        End If


        '------- Graphik Kostenübersicht drucken -------------
        If chkGraphOverview.Checked = True Then
            If Y_Start <= (Rect_Table.Top + Rect_Table.Height - Rect_Table.Width * 378 / 736) - 2 * Fehler Then
                If Y_Start > Rect_Table.Top Then
                    Y_Start += 2 * Fehler     'etwas Abstand bei Folgegraphik
                End If

                If PrintTableOverviewFinished = True And PrintTableFinished = True And PrintGraphFuelConsFinished = True And PrintGraphOverviewFinished = False Then
                    ClipRectangle.X = CInt(X_Start)
                    ClipRectangle.Y = CInt(Y_Start)

                    ' Column-versus-pie and 3D display come from MainOptions, so the printed chart
                    ' follows those settings.
                    Call PrintChart_Overview(e.Graphics, ClipRectangle, MainOptions.Check_Column_Chart, MainOptions.Check_Chart_3D, TablePrintViewCategSum)
                    Y_Start += ClipRectangle.Height
                    PrintGraphOverviewFinished = True
                End If
            Else
                Y_Start = Rect_Table.Top
            End If
        Else
            PrintGraphOverviewFinished = True
        End If


        '------ Graphik Mileage Chart drucken -------------
        If chkGraphMileage.Checked = True Then
            If Y_Start <= (Rect_Table.Top + Rect_Table.Height - Rect_Table.Width * 378 / 736) - 2 * Fehler Then

                If Y_Start > Rect_Table.Top Then
                    Y_Start += 2 * Fehler     'etwas Abstand bei Folgegraphik
                End If

                If PrintTableOverviewFinished = True And PrintTableFinished = True And PrintGraphFuelConsFinished = True And PrintGraphOverviewFinished = True And PrintGraphMileageFinished = False Then
                    ClipRectangle.X = CInt(X_Start)
                    ClipRectangle.Y = CInt(Y_Start)

                    ' Reuses the consumption table, with StartDate as an extra argument.
                    Call PrintChart_Mileage(e.Graphics, ClipRectangle, TablePrintViewConsumption, StartDate)
                    Y_Start += ClipRectangle.Height
                    PrintGraphMileageFinished = True
                End If
            Else
                Y_Start = Rect_Table.Top
            End If
        Else
            PrintGraphMileageFinished = True
        End If

        '------- Graphik Vehicle Comparison drucken -------------
        If chkGraphComp.Checked = True Then
            If Y_Start <= (Rect_Table.Top + Rect_Table.Height - Rect_Table.Width * 378 / 736) - 2 * Fehler Then
                If Y_Start > Rect_Table.Top Then
                    Y_Start += 2 * Fehler     'etwas Abstand bei Folgegraphik
                End If

                If PrintTableOverviewFinished = True And PrintTableFinished = True And PrintGraphFuelConsFinished = True And PrintGraphOverviewFinished = True And PrintGraphMileageFinished = True And PrintGraphVehCompFinished = False Then
                    ClipRectangle.X = CInt(X_Start)
                    ClipRectangle.Y = CInt(Y_Start)

                    ' Draws from the vehicle table built at load.
                    Call PrintChart_Comparison(e.Graphics, ClipRectangle, TablePrintViewCompVeh)
                    PrintGraphVehCompFinished = True
                End If
            Else
                Y_Start = Rect_Table.Top
            End If
        Else
            PrintGraphVehCompFinished = True
        End If


        '------- qualifiziert die Seitennummerier aus
        If PrintTableOverviewFinished = True And PrintTableFinished = True And PrintGraphFuelConsFinished = True And PrintGraphOverviewFinished = True And PrintGraphMileageFinished = True And PrintGraphVehCompFinished = True Then
            ' Every section is done, so this is the last page. Page goes back to 0 so a later
            ' print starts numbering at 1.
            e.HasMorePages = False
            Page = 0    'ermöglicht erneutes Drucken durch Seitenreset
        Else
            ' At least one section is unfinished, so PrintPage runs again for the next page.
            e.HasMorePages = True
            Page += 1
        End If

    End Sub

    Private Sub Print_TableOverview(ByRef PrintFinished As Boolean, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Fehler As Single
        Dim s As Integer = 0
        Dim Spalten_Namen() As String = Nothing
        Dim Spalten_Breite() As Single = Nothing
        Dim Summe As Single = Nothing

        Fehler = CSng(e.Graphics.MeasureString("X", PrintFont).Height * 1.2)

        ' Both cursors start at the top-left of the body, on every page where this routine runs.
        Y_Start = Rect_Table.Top
        X_Start = Rect_Table.Left

        'tabelle wie im DataGrid eintragen
        If Not IsNothing(TablePrintViewCategSum) Then
            ' If the category table is missing, doesn't have three columns or has no rows, the
            ' section is marked finished without drawing anything, so printing cannot wait on it
            ' forever.
            If TablePrintViewCategSum.Columns.Count = 3 Then
                If TablePrintViewCategSum.Rows.Count > 0 Then
                    ' The category column takes 70% of the width, and the amount and third column
                    ' take 15% each.
                    ReDim Spalten_Breite(2)
                    Spalten_Breite(0) = CSng(Rect_Table.Width * 0.7)
                    Spalten_Breite(1) = CSng(Rect_Table.Width * 0.15)
                    Spalten_Breite(2) = CSng(Rect_Table.Width * 0.15)

                    'Summe bilden
                    For s = 0 To TablePrintViewCategSum.Rows.Count - 1 Step +1
                        ' A value of -1 or less in column 1 marks a failed calculation. For
                        ' example, values 12.5 and 30 give a total of 42.50, while any -1 makes
                        ' Summe -1 and the total prints as an error.
                        If TablePrintViewCategSum.Rows(s)(1) > -1 Then
                            Summe += TablePrintViewCategSum.Rows(s)(1)
                        Else
                            Summe = -1  'kein Summendrucken bei Fehler
                            Exit For
                        End If
                    Next

                    '-Kopfdaten-
                    If Page = 0 Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                e.Graphics.DrawString("Gesamtübersicht der Kategorien", PrintFontBold, System.Drawing.Brushes.Black, BorderLeft, Y_Start)
                            Case "English"
                                e.Graphics.DrawString("Overview of categories", PrintFontBold, System.Drawing.Brushes.Black, BorderLeft, Y_Start)
                            Case Else
                                e.Graphics.DrawString("Gesamtübersicht der Kategorien", PrintFontBold, System.Drawing.Brushes.Black, BorderLeft, Y_Start)
                        End Select
                        Y_Start = Rect_Table.Top + Fehler
                        IndexRow = 0
                    End If

                    '-Head schreiben-
                    If IndexRow <= TablePrintViewCategSum.Rows.Count - 1 Then
                        ReDim Spalten_Namen(2)
                        For s = 0 To TablePrintViewCategSum.Columns.Count - 1 Step +1
                            Spalten_Namen(s) = TablePrintViewCategSum.Columns(s).Caption
                        Next
                        Call Drucken_Zeile(X_Start, Y_Start, PrintFontBold, Spalten_Namen, Spalten_Breite, True, sender, e)
                    End If

                    '- Summe + schreiben-
                    Do
                        ' All rows are printed. The total line is drawn only if one more line
                        ' fits. If it does not fit, the flag stays false and the next page prints
                        ' just the total.
                        If IndexRow > TablePrintViewCategSum.Rows.Count - 1 Then
                            If Y_Start <= (Rect_Table.Bottom - Fehler) Then
                                'Summe eintragen
                                Select Case MainOptions.Language
                                    Case "Deutsch"
                                        ' The label is right-aligned to the end of the first
                                        ' column, so it sits next to the amount.
                                        e.Graphics.DrawString("Gesamtsumme:", PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0) - e.Graphics.MeasureString("Gesamtsumme:", PrintFontBold).Width), Y_Start)
                                    Case "English"
                                        e.Graphics.DrawString("Overall total:", PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0) - e.Graphics.MeasureString("Overall total:", PrintFontBold).Width), Y_Start)
                                    Case Else
                                        e.Graphics.DrawString("Gesamtsumme:", PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0) - e.Graphics.MeasureString("Gesamtsumme:", PrintFontBold).Width), Y_Start)
                                End Select

                                If Summe > -1 Then
                                    ' The total is right-aligned to the end of the amount column,
                                    ' matching the row values.
                                    e.Graphics.DrawString(Format(Summe, "0.00"), PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0) + Spalten_Breite(1) - e.Graphics.MeasureString(Format(Summe, "0.00"), PrintFontBold).Width), Y_Start)
                                Else
                                    'kein eintragen
                                    Select Case MainOptions.Language
                                        Case "Deutsch"
                                            e.Graphics.DrawString("Fehler", PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0)), Y_Start)
                                        Case "English"
                                            e.Graphics.DrawString("Error", PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0)), Y_Start)
                                        Case Else
                                            e.Graphics.DrawString("Fehler", PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0)), Y_Start)
                                    End Select
                                End If

                                ' The currency name goes into the third column of the total line.
                                e.Graphics.DrawString(MainOptions.DefCurr.Name, PrintFontBold, FontBrush, CSng(X_Start + Spalten_Breite(0) + Spalten_Breite(1)), Y_Start)

                                PrintFinished = True
                                IndexRow = 0
                            End If
                            Exit Do
                        End If

                        ' Each pass prints one row while a line still fits. Nothing else in this
                        ' loop moves Y_Start, so the loop depends on Drucken_Zeile moving it down
                        ' to reach the page bottom.
                        If Y_Start <= (Rect_Table.Bottom - Fehler) Then
                            ReDim Spalten_Namen(2)

                            For s = 0 To TablePrintViewCategSum.Columns.Count - 1 Step +1

                                'Spalte "Ausgaben"
                                If s = 1 Then
                                    ' A negative amount is printed as the error text instead of a
                                    ' number, matching the rule used for the total.
                                    If TablePrintViewCategSum.Rows(IndexRow)(s) > -1 Then
                                        Spalten_Namen(s) = Format(TablePrintViewCategSum.Rows(IndexRow)(s), "0.00")
                                    Else
                                        'Fehler bei Berechnung
                                        Select Case MainOptions.Language
                                            Case "Deutsch"
                                                Spalten_Namen(s) = "Fehler"
                                            Case "English"
                                                Spalten_Namen(s) = "Error"
                                            Case Else
                                                Spalten_Namen(s) = "Fehler"
                                        End Select
                                    End If
                                Else
                                    ' Other cells are converted to String implicitly on
                                    ' assignment.
                                    Spalten_Namen(s) = TablePrintViewCategSum.Rows(IndexRow)(s)
                                End If
                            Next

                            Call Drucken_Zeile(X_Start, Y_Start, PrintFont, Spalten_Namen, Spalten_Breite, False, sender, e)
                            IndexRow += 1

                        Else
                            Exit Do
                        End If
                    Loop

                Else
                    ' An empty table counts as finished, and IndexRow goes back to 0 for
                    ' Print_Table.
                    PrintFinished = True
                    IndexRow = 0
                End If
            Else
                PrintFinished = True
                IndexRow = 0
            End If
        Else
            PrintFinished = True
            IndexRow = 0
        End If

    End Sub

    Private Sub Print_Table(ByRef PrintFinished As Boolean, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Fehler As Single
        Dim s As Integer = 0
        Dim Spalten_Namen() As String = Nothing
        Dim Spalten_Breite() As Single = Nothing

        Fehler = CSng(e.Graphics.MeasureString("X", PrintFont).Height * 1.2)

        X_Start = Rect_Table.Left

        'Abstand bei Unterübersichtdruck
        If chkTableOverView.Checked = False Then
            Y_Start = Rect_Table.Top
        Else
            If IndexRow = 0 Then
                Y_Start += Fehler
            Else
                Y_Start = Rect_Table.Top
            End If
        End If


        'tabelle wie im DataGrid eintragen
        If Not IsNothing(TablePrintView) Then
            If TablePrintView.Columns.Count = 5 Then
                If TablePrintView.Rows.Count > 0 Then
                    ' The five column widths are 20, 20, 30, 15 and 15 percent, which adds up to
                    ' the full body width.
                    ReDim Spalten_Breite(4)
                    Spalten_Breite(0) = CSng(Rect_Table.Width * 0.2)
                    Spalten_Breite(1) = CSng(Rect_Table.Width * 0.2)
                    Spalten_Breite(2) = CSng(Rect_Table.Width * 0.3)
                    Spalten_Breite(3) = CSng(Rect_Table.Width * 0.15)
                    Spalten_Breite(4) = CSng(Rect_Table.Width * 0.15)

                    'Kopfzeile
                    If Y_Start < Rect_Table.Bottom - 3 * Fehler Then

                        ' The title is printed only when the table starts, not on its continuation
                        ' pages.
                        If IndexRow = 0 Then
                            Select Case MainOptions.Language
                                Case "Deutsch"
                                    e.Graphics.DrawString("Komplette Aufstellung der Kosten", PrintFontBold, System.Drawing.Brushes.Black, BorderLeft, Y_Start)
                                Case "English"
                                    e.Graphics.DrawString("Complete report of vehicle costs", PrintFontBold, System.Drawing.Brushes.Black, BorderLeft, Y_Start)
                                Case Else
                                    e.Graphics.DrawString("Komplette Aufstellung der Kosten", PrintFontBold, System.Drawing.Brushes.Black, BorderLeft, Y_Start)
                            End Select
                            Y_Start += Fehler
                            IndexRow = 0
                        End If

                        '--- Kopfzeile schreiben ---
                        If IndexRow <= TablePrintView.Rows.Count - 1 Then
                            ReDim Spalten_Namen(4)
                            For s = 0 To TablePrintView.Columns.Count - 1 Step +1
                                Spalten_Namen(s) = TablePrintView.Columns(s).Caption
                            Next
                            Call Drucken_Zeile(X_Start, Y_Start, PrintFontBold, Spalten_Namen, Spalten_Breite, True, sender, e)
                        End If

                        Do
                            ' Every row has been printed. The flag is set and IndexRow is reset so
                            ' the state is clean for the next print.
                            If IndexRow > TablePrintView.Rows.Count - 1 Then

                                PrintFinished = True
                                IndexRow = 0
                                Exit Do
                            End If

                            If Y_Start <= Rect_Table.Bottom - Fehler Then
                                ReDim Spalten_Namen(4)
                                For s = 0 To TablePrintView.Columns.Count - 1 Step +1
                                    If s = 3 Then
                                        ' Column 3 holds amounts and is printed with two decimals.
                                        ' The other cells are converted implicitly.
                                        Spalten_Namen(s) = Format(TablePrintView.Rows(IndexRow)(s), "0.00")
                                    Else
                                        Spalten_Namen(s) = TablePrintView.Rows(IndexRow)(s)
                                    End If

                                Next
                                Call Drucken_Zeile(X_Start, Y_Start, PrintFont, Spalten_Namen, Spalten_Breite, False, sender, e)
                                IndexRow += 1
                            Else
                                Exit Do
                            End If
                        Loop

                    Else
                        ' Not enough room, so the table moves to the next page. With the overview
                        ' on and IndexRow still 0, the next call adds Fehler back, so the title
                        ' starts exactly at Rect_Table.Top.
                        Y_Start = Rect_Table.Top - Fehler
                    End If

                Else
                    ' A missing, wrongly shaped or empty table counts as finished so the later
                    ' sections can print.
                    PrintFinished = True
                    IndexRow = 0
                End If
            Else
                PrintFinished = True
                IndexRow = 0
            End If
        Else
            PrintFinished = True
            IndexRow = 0
        End If

    End Sub

#End Region


End Class
