' Sets the window and control texts for the chosen language, enlarges the active toolbar button,
' redraws and prints the current chart, fills the vehicle comparison grid, and switches controls
' between full and restricted mode. Select_Button and OnPaint both end in DrawChart. DrawChart and
' the PrintPage handler both branch on the same ChartType strings, so a new chart kind has to be
' added in both places. Shared state includes ChartType, MainOptions and the data tables
' (TableChartsShow, TableConsumption, TableCategorySum, TableCompVeh).
Imports System.Drawing.Drawing2D      'für smoothing mode
Imports System.Drawing.Text

Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    '################### Language functions ###################
    '##########################################################
    Private Sub Set_Language_frmEvaluation()
        ' The name of the default vehicle is appended to the window title in every language branch
        ' below.
        Dim VehName As String = Erm_FzgName(MainOptions.DefVehID)
        ' Ten tooltips, indices 0 to 9, one per button. Each call creates new ToolTip objects and
        ' replaces the array contents.
        ReDim ttpButtons(9)
        For i = 0 To UBound(ttpButtons) Step 1
            ttpButtons(i) = New System.Windows.Forms.ToolTip
            ttpButtons(i).IsBalloon = True
        Next
        ' The language is matched as an exact string. Any value other than "English", including
        ' unknown ones, gets the German texts through Case Else.
        Select Case MainOptions.Language
            Case "Deutsch"
                ttpButtons(0).SetToolTip(btnExit, "Schließen")
                ttpButtons(1).SetToolTip(btnHelp, "Hilfe")
                ttpButtons(2).SetToolTip(btnFuelConsumption, "Kraftstoffverbrauch")
                ttpButtons(3).SetToolTip(btnMileage, "Fahrtstrecke")
                ttpButtons(4).SetToolTip(btnCostOverview, "Gesamtkosten")
                ttpButtons(5).SetToolTip(btnOptions, "Grafikoptionen")
                ttpButtons(6).SetToolTip(btnComparison, "Vergleich aller Fahrzeuge")
                ttpButtons(7).SetToolTip(btnCompSelect, "Alles selektieren / deselktieren")
                ttpButtons(8).SetToolTip(btnSavePic, "Grafik als Screenshot speichern...")
                ttpButtons(9).SetToolTip(btnPrint, "Grafik drucken...")
                Text = "Auswertung..." & VehName : tabView.Text = "Ansicht" : tabTools.Text = "Extras"
                ' The combo box is cleared before its items are added, so calling this again does
                ' not duplicate entries. The four periods are added in the same order in every
                ' branch, so a selected index means the same period in either language.
                lblPeriod.Text = "Zeitraum:" : cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat") : cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten") : cmbPeriod.Items.Add("benutzerdefiniert")
                cmnChangeColor.Text = "Farbe ӓndern..."
            Case "English"
                ttpButtons(0).SetToolTip(btnExit, "Close")
                ttpButtons(1).SetToolTip(btnHelp, "Help")
                ttpButtons(2).SetToolTip(btnFuelConsumption, "Fuel consumption")
                ttpButtons(3).SetToolTip(btnMileage, "Mileage")
                ttpButtons(4).SetToolTip(btnCostOverview, "Total cost overview")
                ttpButtons(5).SetToolTip(btnOptions, "Graphic options")
                ttpButtons(6).SetToolTip(btnComparison, "Comparison of all vehicles")
                ttpButtons(7).SetToolTip(btnCompSelect, "Select / de-select everything")
                ttpButtons(8).SetToolTip(btnSavePic, "Save chart as snap-shot...")
                ttpButtons(9).SetToolTip(btnPrint, "Print chart...")
                Text = "Evaluation..." & VehName : tabView.Text = "View" : tabTools.Text = "Tools"
                lblPeriod.Text = "Period:" : cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("selected month") : cmbPeriod.Items.Add("selected year")
                cmbPeriod.Items.Add("all data") : cmbPeriod.Items.Add("user defined")
                cmnChangeColor.Text = "Change color..."
            ' This fallback repeats the German branch word for word, so a change to the German
            ' texts must be made in both places.
            Case Else
                ttpButtons(0).SetToolTip(btnExit, "Schließen")
                ttpButtons(1).SetToolTip(btnHelp, "Hilfe")
                ttpButtons(2).SetToolTip(btnFuelConsumption, "Kraftstoffverbrauch")
                ttpButtons(3).SetToolTip(btnMileage, "Fahrtstrecke")
                ttpButtons(4).SetToolTip(btnCostOverview, "Gesamtkosten")
                ttpButtons(5).SetToolTip(btnOptions, "Grafikoptionen")
                ttpButtons(6).SetToolTip(btnComparison, "Vergleich aller Fahrzeuge")
                ttpButtons(7).SetToolTip(btnCompSelect, "Alles selektieren / deselktieren")
                ttpButtons(8).SetToolTip(btnSavePic, "Grafik als Screenshot speichern...")
                ttpButtons(9).SetToolTip(btnPrint, "Grafik drucken...")
                Text = "Auswertung..." & VehName : tabView.Text = "Ansicht" : tabTools.Text = "Extras"
                lblPeriod.Text = "Zeitraum:" : cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat") : cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten") : cmbPeriod.Items.Add("benutzerdefiniert")
                cmnChangeColor.Text = "Farbe ӓndern..."
        End Select
    End Sub


    '################ Function to select Button ####################
    '###############################################################
    Private Sub Select_Button(ByRef ButtonSel As Button, ByRef ButtonDeSel() As Button, ByVal Title As String)
        ' The selected button grows from 30 to 34 pixels and moves up and left by 2, so it grows
        ' evenly around its centre. For example, Left 100 with width 30 spans 100–130 and becomes
        ' 98–132. The width test keeps a repeated selection from growing the button again.
        Dim k As Integer = 0
        If ButtonSel.Width = 30 Then ButtonSel.Top = ButtonSel.Top - 2 : ButtonSel.Left = ButtonSel.Left - 2 : ButtonSel.Width = 34 : ButtonSel.Height = 34
        ButtonSel.Select()

        ' ButtonDeSel may be Nothing, in which case only the selected button changes. Buttons
        ' already at 34 pixels are shrunk back by the reverse offset; buttons at 30 are left
        ' alone.
        If Not IsNothing(ButtonDeSel) Then
            While k <= UBound(ButtonDeSel)
                If ButtonDeSel(k).Width = 34 Then ButtonDeSel(k).Top = ButtonDeSel(k).Top + 2 : ButtonDeSel(k).Left = ButtonDeSel(k).Left + 2 : ButtonDeSel(k).Width = 30 : ButtonDeSel(k).Height = 30
                k += 1
            End While
        End If

        ' The title set here is also the header text printed by the PrintPage handler, which draws
        ' Me.Text.
        Me.Text = Title

        'redraw chart
        DrawChart()
    End Sub


    '################# Subs for Drawing ########################
    '##########################################################
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Every repaint redraws the current chart through DrawChart. DrawChart does nothing while
        ' TableChartsShow is Nothing.
        DrawChart()
    End Sub


    '############## Subs and Function for tabView ##############
    '###########################################################
    Private Sub Show_VehicleComparisonTable()
        Dim Selected, k, k_end As Integer

        'Tabelle anzeigen
        dgvComparison.DataSource = Nothing : dgvComparison.DataSource = TableCompVeh : dgvComparison.Columns(1).ReadOnly = True
        dgvComparison.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvComparison.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvComparison.Columns(0).Width = 30 : dgvComparison.Columns(1).Width = 90

        'Kontextmenü stehen lassen (wird von alpha Sort zerstört)
        dgvComparison.ContextMenuStrip = cmnVehComp

        '############### Zelleninhalte färben ###############
        'Färbung der Zellen hier, da die fkt SortCompleted noch zu wenig unterstützt wird
        If dgvComparison.RowCount > 0 Then
            ' The row colours cycle through MainOptions.Color_Column_Comparison. With three
            ' colours (indices 0–2), rows 0 to 5 get colours 0, 1, 2, 0, 1, 2.
            Selected = 0 : k_end = dgvComparison.RowCount - 1
            For k = 0 To k_end
                dgvComparison.Item(0, k).Style.BackColor = MainOptions.Color_Column_Comparison(Selected)
                dgvComparison.Item(1, k).Style.BackColor = MainOptions.Color_Column_Comparison(Selected)

                ' The index wraps to 0 after reaching the last colour, so any number of rows stays
                ' within the array.
                If Selected >= UBound(MainOptions.Color_Column_Comparison) Then Selected = 0 Else Selected = Selected + 1

                'select std car with bold font
                If dgvComparison.Item(1, k).Value = Erm_FzgName(MainOptions.DefVehID) Then dgvComparison.Item(1, k).Style.Font = New Font(dgvComparison.DefaultCellStyle.Font.Name, dgvComparison.DefaultCellStyle.Font.Size, FontStyle.Bold Or FontStyle.Italic)
            Next
        End If
    End Sub


    '################ HandlesClause for PrintPage ##############
    '###########################################################
    Private Sub prdEvaluation_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prdEvaluation.PrintPage
        ' Builds a grey header with the centred form title. Below it, it picks an upright or
        ' rotated chart area and passes that area, with the matching table, to the print routine
        ' for the current ChartType.
        Dim Left, Right, Top, Bottom As Integer
        Dim Brush_Background As New SolidBrush(Color.Gray)
        Dim Brush_Write As New SolidBrush(Color.Black)
        Dim Font_Def As New Font("Arial", 12, FontStyle.Bold)
        Dim PaperHeight As Integer
        Dim Pen As New Pen(Color.Black)
        Dim PaperWidth As Integer = prdEvaluation.DefaultPageSettings.PaperSize.Width
        Dim Zwischenspeicher As Single
        Dim HeadOfPageOutRec As Rectangle
        Dim OutputRec, OutputRecRotated, OutputRecPrint As Rectangle
        Dim TextPositionX, TextPositionY As SizeF

        PaperHeight = prdEvaluation.DefaultPageSettings.PaperSize.Height
        ' In landscape the paper size is swapped so that PaperWidth and PaperHeight describe the
        ' page as it lies. For example, 850 × 1100 becomes 1100 × 850.
        If prdEvaluation.DefaultPageSettings.Landscape = True Then
            'if landscape then change the values because height = with and with = height (because of standard margins)
            Zwischenspeicher = PaperWidth : PaperWidth = PaperHeight : PaperHeight = Zwischenspeicher
        End If
        Left = prdEvaluation.DefaultPageSettings.Margins.Left
        Right = prdEvaluation.DefaultPageSettings.Margins.Right
        Top = prdEvaluation.DefaultPageSettings.Margins.Top
        Bottom = prdEvaluation.DefaultPageSettings.Margins.Bottom
        ' The header spans the width between the side margins and is 5% of the paper height tall.
        ' For example, width 827 with margins of 100 gives 627; height 1169 gives about 58.
        HeadOfPageOutRec = New Rectangle(Left, Top, PaperWidth - Left - Right, PaperHeight * 0.05)
        ' The upright chart starts 2% of the paper height below the header, has the header's
        ' width, and keeps the ratio 378:736. A width of 627 gives a height of about 322.
        OutputRec = New Rectangle(Left, Top + HeadOfPageOutRec.Height + PaperHeight * 0.02, HeadOfPageOutRec.Width, HeadOfPageOutRec.Width * 378 / 736)
        ' These coordinates apply after a 90° rotation, where page x equals −y and page y equals
        ' x. The rectangle therefore covers the header's horizontal span and runs from below the
        ' header down to the bottom margin, less another 3% of the paper height.
        OutputRecRotated = New Rectangle(Top + HeadOfPageOutRec.Height + PaperHeight * 0.02, -1 * (Left + HeadOfPageOutRec.Width), PaperHeight - Top - HeadOfPageOutRec.Height - PaperHeight * 0.02 - Bottom - PaperHeight * 0.03, HeadOfPageOutRec.Width) 'je nach Landscape wird hieraus die Seite
        OutputRecPrint = New Rectangle

        'draw head of page
        e.Graphics.FillRectangle(Brush_Background, HeadOfPageOutRec)
        e.Graphics.DrawRectangle(Pen, HeadOfPageOutRec)
        ' The text is centred in the header using its measured size.
        e.Graphics.DrawString(Me.Text, Font_Def, Brush_Write, Left + (PaperWidth - Left - Right - e.Graphics.MeasureString(Me.Text, Font_Def).Width) / 2, Top + (HeadOfPageOutRec.Height - e.Graphics.MeasureString(Me.Text, Font_Def).Height) / 2)

        ' The header is drawn before this point, so it is never rotated. The rotation stays in
        ' effect for the frame and the chart drawn afterwards on this page.
        If MainOptions.Check_PrintNormal = True Then OutputRecPrint = OutputRec Else e.Graphics.RotateTransform(90) : OutputRecPrint = OutputRecRotated
        e.Graphics.DrawRectangle(Pen, OutputRecPrint)

        'Print Chart
        Select Case Me.ChartType
            ' These strings must match those tested in DrawChart. Any other ChartType prints only
            ' the header and the empty frame.
            Case "FuelConsumption"
                PrintChart_FuelConsumption(e.Graphics, OutputRecPrint, TableConsumption)
            Case "CostOverview"
                PrintChart_Overview(e.Graphics, OutputRecPrint, MainOptions.Check_Column_Chart, MainOptions.Check_Chart_3D, TableCategorySum)
            Case "Mileage"
                PrintChart_Mileage(e.Graphics, OutputRecPrint, TableConsumption, StartDate)
            Case "Comparison"
                PrintChart_Comparison(e.Graphics, OutputRecPrint, TableCompVeh)
        End Select
        ' The brushes, font and pen created at the top are released here once the page has been
        ' drawn.
        Brush_Background.Dispose() : Brush_Write.Dispose() : Font_Def.Dispose() : Pen.Dispose()

    End Sub


    '############### Function to view FullVersion ##############
    '###########################################################
    Private Sub Set_FullVersion_Evaluation()
        ' Each button image is taken from a split container: Panel1 holds the full-version image
        ' and Panel2 the restricted one. In restricted mode the period selection is also disabled.
        If MainOptions.FullVersion Then
            btnPrint.BackgroundImage = spcPrintEval.Panel1.BackgroundImage
            btnMileage.BackgroundImage = spcMileage.Panel1.BackgroundImage
            btnComparison.BackgroundImage = spcComparison.Panel1.BackgroundImage
            cmbPeriod.Enabled = True
        Else
            btnPrint.BackgroundImage = spcPrintEval.Panel2.BackgroundImage
            btnMileage.BackgroundImage = spcMileage.Panel2.BackgroundImage
            btnComparison.BackgroundImage = spcComparison.Panel2.BackgroundImage
            cmbPeriod.Enabled = False
        End If
    End Sub

    Private Sub DrawChart()
        ' Nothing is drawn or laid out until TableChartsShow is set. An unmatched ChartType also
        ' leaves the layout unchanged.
        If Not IsNothing(TableChartsShow) Then
            If ChartType = "FuelConsumption" Then
                ' Single charts use the full tab width, starting 2 pixels from the left edge, and
                ' hide the comparison grid and its select button.
                picEvaluation.Left = 2 : picEvaluation.Width = tabHome.Width + 6
                dgvComparison.Visible = False : btnCompSelect.Visible = False
                DrawChart_FuelConsumption()
            ElseIf ChartType = "CostOverview" Then
                picEvaluation.Left = 2 : picEvaluation.Width = tabHome.Width + 6
                dgvComparison.Visible = False : btnCompSelect.Visible = False
                DrawChart_Overview(MainOptions.Check_Column_Chart, MainOptions.Check_Chart_3D)
            ElseIf ChartType = "Mileage" Then
                picEvaluation.Left = 2 : picEvaluation.Width = tabHome.Width + 6
                dgvComparison.Visible = False : btnCompSelect.Visible = False
                DrawChart_Mileage()
            ElseIf ChartType = "Comparison" Then
                ' The comparison chart sits 2 pixels to the right of the grid and loses the grid's
                ' width plus 2. For example, tab width 600 and grid width 200 give a picture width
                ' of 404.
                picEvaluation.Left = dgvComparison.Right + 2 : picEvaluation.Width = tabHome.Width - dgvComparison.Width - 2 + 6
                dgvComparison.Visible = True : btnCompSelect.Visible = True
                DrawChart_Comparison()
            End If
        End If
    End Sub

End Class
