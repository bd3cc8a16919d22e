' Draws the fuel evaluation onto picEvaluation as two stacked panels that share one x-axis:
' columns of each row's consumption (column 4 of TableConsumption) at the top, and a line of cost
' per fuel amount (column 5 divided by column 2) at the bottom. Each panel has a summary block of
' totals, averages and extremes on its right. DrawChart_FuelConsumption first makes one pass over
' the rows to find sums, extremes and their row indexes, then draws with those results. It reuses
' a few brushes and pens whose colours are switched per element. All coordinates are in a fixed
' logical space of about 194.71 by 100 units set by ScaleTransform, and MainOptions supplies
' colours, units, language and the toggles for 3D columns, value labels and min/max highlighting.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

#Region " Chart: Fuel Consumption "

    ''' <summary>
    ''' Only titles, axes and unit labels are drawn when TableConsumption is Nothing or has no rows.
    ''' Columns read per row are: 0 as the date for x labels, 2 as the divisor of the cost ratio, 4
    ''' as the consumption value and 5 as the cost. A non-positive column 4 or column 2, or a column
    ''' 5 at or below -1, marks a row as having no value for that panel. Drawing goes through
    ''' CreateGraphics, so it sits on the control's surface only until the control next repaints.
    ''' </summary>
    Private Sub DrawChart_FuelConsumption()
        Dim BasisX_Diagramm As Single
        Dim BasisY_Diagramm As Single
        ' Largest value seen in the current panel: column 4 in the top panel, then the cost ratio
        ' in the bottom panel, where it is also printed as the maximum. It starts at 0, so
        ' negative values never raise it.
        Dim MaxValue As Single
        Dim LineWeight As Single = 0.3
        ' Width of one column and also of the gap after it, so each row takes 2 * ColumnWidth
        ' along the x-axis. Every x position in both panels is derived from it.
        Dim ColumnWidth As Single
        ' Three quarters of ColumnWidth; only the 3D column drawing uses it.
        Dim ColumnSize As Single
        ' These hold the consumption figures first and are reset before the cost panel, where
        ' ConsSum and ConsAVG take the cost ratio instead. ConsMIN and ConsMAX stay 0 when no row
        ' has a positive consumption.
        Dim ConsSum, ConsAVG, ConsMIN, ConsMAX As Single
        ' Row indexes of the extremes, compared against the loop counter to pick the highlight
        ' colour of a column.
        Dim ConsMIN_DatumIdx, ConsMAX_DatumIdx As Integer
        Dim Anzahl As Integer
        ' Marks that the first valid row has seeded the min/max variables, so later rows compare
        ' against real values rather than the initial 0.
        Dim FoundFirstValue As Boolean
        Dim Font_Distance_Titel As Font = New Font("Microsoft Sans Serif", 2.3, FontStyle.Bold)
        Dim Font_Distance As Font = New Font("Microsoft Sans Serif", 2.2)
        Dim Font_Distance_Bold As Font = New Font("Microsoft Sans Serif", 2.2, FontStyle.Bold)
        Dim Brush_Text As SolidBrush = New SolidBrush(Color.Black)
        Dim Pen_Black As Pen = New Pen(Color.Black, 0.1)
        Dim Pen_Grid As Pen = New Pen(Color.Black, 0.1)
        ' Recoloured per column when highlighting is on, and later reused for cost markers and for
        ' the label backgrounds.
        Dim Brush_Column As SolidBrush = New SolidBrush(MainOptions.Color_Column_FuelConsumption)
        ' Full-scale value each panel is plotted against, so that a value equal to it spans the
        ' whole 35-unit panel height (45 up to 10, or 93 up to 58). It is passed to
        ' Zeichne_YSkalaDiagramm before each panel and used as the divisor in that panel's drawing
        ' afterwards.
        Dim MAX_ValueY As Single
        Dim Diagramm_Fuel As Graphics

        ColumnWidth = 0         'breite der Säulen
        ColumnSize = 0          'zu zeichnende Säulengröße
        ConsSum = 0             'Summe über alle Verbrauchswerte (überprüft)
        ConsAVG = 0             'Durchschnittsverbrauch (überprüft)
        Anzahl = 0              'Anzahl der Werte für Durchschnittsberechnung
        MAX_ValueY = 0
        FoundFirstValue = False  'Wird true, wenn der erste Wert in der Tabelle gefunden wird für min und max

        ' Sum of column 5 over all rows. Once any row has no cost (-1 or less) it becomes -1 and
        ' stays there, and the summary then shows an error text instead of a total.
        Dim LCV_Gesamt As Single
        ' Smallest cost ratio found; it stays 0 when no row has a positive column 2.
        Dim KPL_Min As Single
        Dim KPL_Min_DatumIdx As Integer
        ' Row index of the largest cost ratio, used for the red highlight.
        Dim KPL_Max_DatumIdx As Integer

        LCV_Gesamt = 0

        ' Setting the colour and calling Refresh repaints the control at once, wiping the previous
        ' chart before the new one is drawn on top, so no pending repaint later erases it.
        picEvaluation.BackColor = MainOptions.Color_Background_Fuel
        picEvaluation.Refresh()
        ' This Graphics object is disposed at the end of the method together with every font, pen
        ' and brush created above.
        Diagramm_Fuel = picEvaluation.CreateGraphics()
        With Diagramm_Fuel
            ' Maps the logical 194.71 × 100 space onto the control. A 584 × 300 control gives a
            ' factor of about 3 on both axes, so the point (12, 45) lands near pixel (36, 135).
            ' Font sizes are scaled by the same transform.
            .ScaleTransform(picEvaluation.Width / 194.71, picEvaluation.Height / 100)
            ' Any language other than "English" falls back to the German texts.
            Select Case MainOptions.Language
                Case "Deutsch"
                    .DrawString("Kraftstoffverbrauch (" & StartDate & " - " & EndDate & ")", Font_Distance_Titel, Brush_Text, 5, 1)
                    .DrawString("Kraftstoffkosten", Font_Distance_Titel, Brush_Text, 5, 48)
                Case "English"
                    .DrawString("Fuel consumption (" & StartDate & " - " & EndDate & ")", Font_Distance_Titel, Brush_Text, 5, 1)
                    .DrawString("Fuel costs", Font_Distance_Titel, Brush_Text, 5, 48)
                Case Else
                    .DrawString("Kraftstoffverbrauch (" & StartDate & " - " & EndDate & ")", Font_Distance_Titel, Brush_Text, 5, 1)
                    .DrawString("Kraftstoffkosten", Font_Distance_Titel, Brush_Text, 5, 48)
            End Select

            ' Axes: the top panel's y-axis runs from the baseline at 45 up to 10, and the bottom
            ' panel's from 93 up to 58. Both x-axes run from 12 to 129, which are the 117 units
            ' the column width is derived from.
            .DrawLine(Pen_Black, 12, 45, 12, 10)
            .DrawLine(Pen_Black, 12, 45, 129, 45)
            .DrawLine(Pen_Black, 12, 93, 12, 58)
            .DrawLine(Pen_Black, 12, 93, 129, 93)

            ' With a 270° rotation a point (x, 0) lands at (0, -x). The unit labels at -25 and -75
            ' therefore sit at the left edge beside the top and bottom panels and read bottom to
            ' top.
            .RotateTransform(270)
            .DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), Font_Distance, Brush_Text, -25, 0)
            .DrawString(MainOptions.DefCurr.Name & " / " & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount"), Font_Distance, Brush_Text, -75, 0)
            ' The rotation must be undone here because every later coordinate assumes the
            ' unrotated space.
            .RotateTransform(-270)
        End With

        If IsNothing(TableConsumption) = False Then
            If TableConsumption.Rows.Count > 0 Then

                'Bestimme Säulenbreite
                If TableConsumption.Rows.Count <= 10 Then
                    ' With ten rows or fewer the width is fixed at 39/7 ≈ 5.57, so a few rows do
                    ' not turn into very wide columns. Ten rows then end at 12 + 20 × 5.57 ≈
                    ' 123.4.
                    ColumnWidth = 39.0 / 7.0
                Else
                    ' The axis is split into 2n+1 equal slots: a gap before every column, plus one
                    ' after the last. For 20 rows, w = 117 / 41 ≈ 2.85; the first column starts at
                    ' 12 + w and the last ends at 12 + 40w = 129 - w.
                    ColumnWidth = 117.0 / (2 * TableConsumption.Rows.Count + 1)
                End If
                ColumnSize = ColumnWidth * 0.75

                For Consumption_Counter As Integer = 0 To TableConsumption.Rows.Count - 1
                    ' The scale maximum looks at every row, including non-positive ones, but since
                    ' MaxValue starts at 0 only positive values can raise it.
                    If MaxValue < TableConsumption.Rows(Consumption_Counter)(4) Then MaxValue = TableConsumption.Rows(Consumption_Counter)(4)

                    ' Only positive consumptions count toward the sum, the count for the average
                    ' and the extremes; rows with 0 or less are left out of all of them.
                    If TableConsumption.Rows(Consumption_Counter)(4) > 0 Then
                        ConsSum = ConsSum + TableConsumption.Rows(Consumption_Counter)(4)
                        Anzahl = Anzahl + 1

                        If FoundFirstValue = False Then
                            'Es wird direkt mit der Berechnung des ersten gültigen Messwertes gestartet
                            FoundFirstValue = True
                            ConsMIN = TableConsumption.Rows(Consumption_Counter)(4)
                            ConsMIN_DatumIdx = Consumption_Counter
                            ConsMAX = TableConsumption.Rows(Consumption_Counter)(4)
                            ConsMAX_DatumIdx = Consumption_Counter
                        Else
                            'Werte sind bereits vorhanden. Abgleich nach Min und Max.
                            If MainOptions.UnitFuelConsumption <= 3 Then     'Werte, die kleiner als 1.0 sind werden größer, weshalb ein Min/Max-Abgleich anders gemacht werden muss
                                ' Strict comparisons keep the earliest row when two rows tie for
                                ' an extreme.
                                If TableConsumption.Rows(Consumption_Counter)(4) < ConsMIN Then
                                    ConsMIN = TableConsumption.Rows(Consumption_Counter)(4)
                                    ConsMIN_DatumIdx = Consumption_Counter
                                End If
                                If TableConsumption.Rows(Consumption_Counter)(4) > ConsMAX Then
                                    ConsMAX = TableConsumption.Rows(Consumption_Counter)(4)
                                    ConsMAX_DatumIdx = Consumption_Counter
                                End If
                            Else
                                ' For unit indexes above 3 the comparisons are inverted, so
                                ' ConsMIN ends up holding the largest value and ConsMAX the
                                ' smallest. With values 6.5 and 8.0, ConsMIN is 6.5 for units up
                                ' to 3 and 8.0 otherwise. ConsMIN is the figure printed next to
                                ' the best label and coloured green.
                                If TableConsumption.Rows(Consumption_Counter)(4) > ConsMIN Then
                                    ConsMIN = TableConsumption.Rows(Consumption_Counter)(4)
                                    ConsMIN_DatumIdx = Consumption_Counter
                                End If
                                If TableConsumption.Rows(Consumption_Counter)(4) < ConsMAX Then
                                    ConsMAX = TableConsumption.Rows(Consumption_Counter)(4)
                                    ConsMAX_DatumIdx = Consumption_Counter
                                End If
                            End If
                        End If
                    End If
                Next
                ' With no positive rows, the average stays 0.
                If Anzahl > 0 Then ConsAVG = ConsSum / Anzahl 'Schutz gegen Division durch 0

                'Skalierung und Pfeilspitzen auf Y-Achse zeichnen
                Zeichne_YSkalaDiagramm(Diagramm_Fuel, MAX_ValueY, MaxValue, 45, 10, 12, Pen_Black, Font_Distance, Brush_Text, 1)

                'Säulen zeichnen
                BasisX_Diagramm = 12 + ColumnWidth         'Startposition nach rechts einrücken
                ' BasisX_Diagramm advances for every row, even those not drawn, so each column
                ' stays in its row's slot and lines up with the date labels and cost points below.
                For Consumption_Counter As Integer = 0 To TableConsumption.Rows.Count - 1
                    If TableConsumption.Rows(Consumption_Counter)(4) > 0 Then
                        ' With highlighting off, the brushes keep their initial colours
                        ' throughout. If the min and max indexes are the same row, for example
                        ' when only one row is positive, the green branch wins because it is
                        ' tested first.
                        If MainOptions.Check_MinMaxHighlight = True Then
                            If Consumption_Counter = ConsMIN_DatumIdx Then
                                Brush_Column.Color = Color.Green
                                Brush_Text.Color = Color.Green
                            ElseIf Consumption_Counter = ConsMAX_DatumIdx Then
                                Brush_Column.Color = Color.Red
                                Brush_Text.Color = Color.Red
                            Else
                                Brush_Column.Color = MainOptions.Color_Column_FuelConsumption
                                Brush_Text.Color = Color.Black
                            End If
                        End If

                        If MainOptions.Check_Chart_3D_Fuel = False Then
                            ' Height = value / MAX_ValueY × 35, with the column hanging down to
                            ' the axis at 45. A value of 7.5 on a scale of 10 gives a height of
                            ' 26.25 and a top at 18.75.
                            BasisY_Diagramm = 45 - (TableConsumption.Rows(Consumption_Counter)(4) / MAX_ValueY * 35)
                            Diagramm_Fuel.FillRectangle(Brush_Column, BasisX_Diagramm, BasisY_Diagramm, ColumnWidth, TableConsumption.Rows(Consumption_Counter)(4) / MAX_ValueY * 35)
                            Diagramm_Fuel.DrawRectangle(Pen_Black, BasisX_Diagramm, BasisY_Diagramm, ColumnWidth, TableConsumption.Rows(Consumption_Counter)(4) / MAX_ValueY * 35)

                            ' Value labels appear only when a "0.00"-wide text fits into one
                            ' column plus its gap, so narrow columns get none. The label is
                            ' centred on the column, 3.5 units above its top.
                            If Diagramm_Fuel.MeasureString("0.00", Font_Distance).Width <= 2 * ColumnWidth Then
                                If MainOptions.Check_ShowValues_Fuel = True Then
                                    If TableConsumption.Rows(Consumption_Counter)(4) > 0 Then
                                        Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(4), "0.00"), Font_Distance, Brush_Text, (BasisX_Diagramm + ColumnWidth / 2) - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(4), "0.00"), Font_Distance).Width) / 2, BasisY_Diagramm - 3.5)
                                    End If
                                End If
                            End If
                        Else
                            ' The 3D column stands on 44, one unit above the axis, and uses the
                            ' narrower ColumnSize; its label sits 4 units above the top.
                            BasisY_Diagramm = 44 - (TableConsumption.Rows(Consumption_Counter)(4) / MAX_ValueY * 35)
                            Draw_3DColumn(Diagramm_Fuel, BasisX_Diagramm, BasisY_Diagramm, TableConsumption.Rows(Consumption_Counter)(4) / MAX_ValueY * 35, ColumnSize, LineWeight, Brush_Column, Pen_Black)
                            If Diagramm_Fuel.MeasureString("0.00", Font_Distance).Width <= 2 * ColumnWidth Then
                                If MainOptions.Check_ShowValues_Fuel = True Then
                                    If TableConsumption.Rows(Consumption_Counter)(4) > 0 Then
                                        Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(4), "0.00"), Font_Distance, Brush_Text, (BasisX_Diagramm + ColumnWidth / 2) - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(4), "0.00"), Font_Distance).Width) / 2, BasisY_Diagramm - 4)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    BasisX_Diagramm = BasisX_Diagramm + (2 * ColumnWidth)     'Ein weiter nach rechts rücken (Säulenbreite + Distanz)
                Next

                'Werte ausgeben
                Brush_Text.Color = Color.Black
                ' Summary block: labels start at x 135, values are right-aligned to end at 170 by
                ' subtracting their measured width, and units start at 171.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Diagramm_Fuel.DrawString("Mittelwert", Font_Distance_Bold, Brush_Text, 135, 11)
                        Diagramm_Fuel.DrawString("Bester", Font_Distance, Brush_Text, 135, 18)
                        Diagramm_Fuel.DrawString("Schlechtester", Font_Distance, Brush_Text, 135, 25)
                    Case "English"
                        Diagramm_Fuel.DrawString("Average", Font_Distance_Bold, Brush_Text, 135, 11)
                        Diagramm_Fuel.DrawString("Best cons.", Font_Distance, Brush_Text, 135, 18)
                        Diagramm_Fuel.DrawString("Worst cons.", Font_Distance, Brush_Text, 135, 25)
                    Case Else
                        Diagramm_Fuel.DrawString("Mittelwert", Font_Distance_Bold, Brush_Text, 135, 11)
                        Diagramm_Fuel.DrawString("Bester", Font_Distance, Brush_Text, 135, 18)
                        Diagramm_Fuel.DrawString("Schlechtester", Font_Distance, Brush_Text, 135, 25)
                End Select
                Diagramm_Fuel.DrawString(Format(ConsAVG, "0.00"), Font_Distance_Bold, Brush_Text, 170 - (Diagramm_Fuel.MeasureString(Format(ConsAVG, "0.00"), Font_Distance_Bold).Width), 11)
                ' ConsMIN goes on the row labelled best and ConsMAX on the row labelled worst,
                ' matching the green and red column colours.
                Diagramm_Fuel.DrawString(Format(ConsMIN, "0.00"), Font_Distance, Brush_Text, 170 - (Diagramm_Fuel.MeasureString(Format(ConsMIN, "0.00"), Font_Distance).Width), 18)
                Diagramm_Fuel.DrawString(Format(ConsMAX, "0.00"), Font_Distance, Brush_Text, 170 - (Diagramm_Fuel.MeasureString(Format(ConsMAX, "0.00"), Font_Distance).Width), 25)

                Diagramm_Fuel.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), Font_Distance_Bold, Brush_Text, 171, 11)
                Diagramm_Fuel.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), Font_Distance, Brush_Text, 171, 18)
                Diagramm_Fuel.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), Font_Distance, Brush_Text, 171, 25)

                'Kraftstoffkosten
                MaxValue = 0        'Reset notwendig
                ' MaxValue was reset to 0 and the comparison is strict, so if no cost ratio is
                ' above 0 this index stays at row 0.
                KPL_Max_DatumIdx = 0
                ' From here ConsSum, Anzahl and ConsAVG refer to the cost ratio, not to
                ' consumption.
                ConsSum = 0            'Nicht aus dem Beginn übernehmen, da es verschiedene Größen sind
                Anzahl = 0
                ConsAVG = 0
                FoundFirstValue = False    'Min-Suche für die Kraftstoffkosten neu beginnen

                ' Default colour of the cost line and markers; highlighting may switch it per
                ' marker below.
                Brush_Column.Color = MainOptions.Color_Line_FuelCost
                Pen_Grid.Color = MainOptions.Color_Line_FuelCost

                For Consumption_Counter As Integer = 0 To TableConsumption.Rows.Count - 1
                    ' A row with cost above -1 adds to the total whatever its column 2 holds.
                    ' Costs 40, 55, -1, 30 give 40, then 95, then -1, and -1 stays, because the
                    ' guard blocks any further addition.
                    If TableConsumption.Rows(Consumption_Counter)(5) > -1 Then
                        If LCV_Gesamt > -1 Then LCV_Gesamt = LCV_Gesamt + TableConsumption.Rows(Consumption_Counter)(5)
                        ' The ratio is only formed where column 2 is positive, which avoids
                        ' division by zero and leaves such rows out of the average and the
                        ' extremes.
                        If TableConsumption.Rows(Consumption_Counter)(2) > 0 Then
                            Anzahl = Anzahl + 1
                            ConsSum = ConsSum + (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2))
                            ' The first row reaching the highest ratio keeps the maximum index,
                            ' since ties do not replace it.
                            If MaxValue < TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) Then
                                MaxValue = TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2)
                                KPL_Max_DatumIdx = Consumption_Counter
                            End If
                            If FoundFirstValue = False Then
                                'Es wird direkt mit der Berechnung des ersten gültigen Messwertes gestartet
                                KPL_Min = TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2)
                                KPL_Min_DatumIdx = Consumption_Counter
                                FoundFirstValue = True
                            Else
                                If TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) < KPL_Min Then
                                    KPL_Min = TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2)
                                    KPL_Min_DatumIdx = Consumption_Counter
                                End If
                            End If
                        End If
                    Else
                        'Wert ist kleiner als Null. "Kein Kraftstoffkostenwert vorhanden, deshalb KEINE Summierung möglich". Min-Wert bleibt bestehen, da KEINE Addition
                        LCV_Gesamt = -1 'Irregulären Wert (Fehler!) einsetzen. Darf nicht mehr überschrieben werden können.
                        'Bei Ausgabe des Wertes wird überprüft, ob Wert=-1 (Fehler) ist. Falls nicht, wird er normal ausgegeben (>=0)
                    End If
                Next
                ' Average cost ratio over rows with a positive column 2; it stays 0 when there are
                ' none.
                If Anzahl > 0 Then ConsAVG = ConsSum / Anzahl

                'Skalierung und Pfeilspitzen auf Y-Achse zeichnen
                Zeichne_YSkalaDiagramm(Diagramm_Fuel, MAX_ValueY, MaxValue, 93, 58, 12, Pen_Black, Font_Distance, Brush_Text, 1)

                'Linie der Kraftstoffkosten zeichnen BESTEHT AUS 2 DURCHLÄUFEN!! DIE LINIE WIRD VON DER GEDACHTEN MITTE GEZOGEN!! NAMEN PASSEN NICHT MEHR MIT TATSÄCHLICHEN VALUES ÜBEREIN!!
                BasisX_Diagramm = 12 + ColumnWidth * 1.5  'Einschieben, damit die Linie die Mitten der Säulen miteinander verbindet. Diesmal aber neben Breiter Säule

                'Lineherstellung
                If TableConsumption.Rows.Count > 1 Then
                    ' Each segment joins row i-1 to row i at the column centres 12 + 1.5w + 2w·i.
                    ' A segment is drawn only when both of its end rows have a positive column 2
                    ' and a cost above -1, so rows without values leave gaps instead of dropping
                    ' the line to a wrong point.
                    For Consumption_Counter As Integer = 1 To TableConsumption.Rows.Count - 1

                        'Aus irgendeinem Grund kann es vorkommen, dass die Kilometer zwar größer als Null sind, die Kosten aber negativ, was dann -1 sein sollte und auf True wechselt. Verständlicherweise wird
                        'in diesem Fall durch -1 geteilt, was ein negatives Ergebnis ergibt. Der nachfolgende Fall sorgt deshalb für eine Durchschlagskraft des Fehlers beim normalen Messwert (Null), weil
                        'automatisch alle Werte, die mit der -1 versehen waren über die Grenzen schreiben. Um das zu unterbinden muss eine Prüfung mit UND stattfinden (die crash verhindert)

                        If TableConsumption.Rows(Consumption_Counter)(2) > 0 And TableConsumption.Rows(Consumption_Counter - 1)(2) > 0 And _
                            TableConsumption.Rows(Consumption_Counter)(5) > -1 And TableConsumption.Rows(Consumption_Counter - 1)(5) > -1 Then

                            'Grund des Verdoppelung der Klammer! Geändert am 05.01.2011
                            Diagramm_Fuel.DrawLine(Pen_Grid, BasisX_Diagramm, 93 - ((TableConsumption.Rows(Consumption_Counter - 1)(5) / TableConsumption.Rows(Consumption_Counter - 1)(2)) / MAX_ValueY * 35), BasisX_Diagramm + ColumnWidth * 2, 93 - ((TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2)) / MAX_ValueY * 35))
                        End If
                        ' Advances on every iteration, drawn or not, so the next segment still
                        ' starts at the centre of the previous row's slot.
                        BasisX_Diagramm = BasisX_Diagramm + ColumnWidth * 2
                    Next Consumption_Counter
                End If

                ' Second pass over the same x positions, so the markers are drawn on top of the
                ' finished line.
                BasisX_Diagramm = 12 + ColumnWidth * 1.5
                For Consumption_Counter As Integer = 0 To TableConsumption.Rows.Count - 1
                    ' Markers use the same validity test as the line. The minimum and maximum get
                    ' a 2-unit circle in green or red, and other points a 1-unit circle; each is
                    ' centred on its point by offsetting half its size.
                    If TableConsumption.Rows(Consumption_Counter)(2) > 0 And TableConsumption.Rows(Consumption_Counter)(5) > -1 Then
                        If MainOptions.Check_MinMaxHighlight = True Then
                            If Consumption_Counter = KPL_Min_DatumIdx Then
                                Brush_Column.Color = Color.Green
                                Pen_Grid.Color = Color.Green
                                Brush_Text.Color = Color.Green
                                Diagramm_Fuel.FillEllipse(Brush_Column, BasisX_Diagramm - 1, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 1, 2, 2)
                                Diagramm_Fuel.DrawEllipse(Pen_Grid, BasisX_Diagramm - 1, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 1, 2, 2)
                            ElseIf Consumption_Counter = KPL_Max_DatumIdx Then
                                Brush_Column.Color = Color.Red
                                Brush_Text.Color = Color.Red
                                Pen_Grid.Color = Color.Red
                                Diagramm_Fuel.FillEllipse(Brush_Column, BasisX_Diagramm - 1, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 1, 2, 2)
                                Diagramm_Fuel.DrawEllipse(Pen_Grid, BasisX_Diagramm - 1, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 1, 2, 2)
                            Else
                                Brush_Column.Color = MainOptions.Color_Line_FuelCost
                                Brush_Text.Color = Color.Black
                                Pen_Grid.Color = MainOptions.Color_Line_FuelCost
                                Diagramm_Fuel.FillEllipse(Brush_Column, BasisX_Diagramm - 0.5F, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 0.5F, 1, 1)
                                Diagramm_Fuel.DrawEllipse(Pen_Grid, BasisX_Diagramm - 0.5F, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 0.5F, 1, 1)
                            End If
                        Else
                            Diagramm_Fuel.FillEllipse(Brush_Column, BasisX_Diagramm - 0.5F, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 0.5F, 1, 1)
                            Diagramm_Fuel.DrawEllipse(Pen_Grid, BasisX_Diagramm - 0.5F, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - 0.5F, 1, 1)
                        End If
                    End If

                    ' Date labels are drawn for every row, valid or not, and always in black.
                    Brush_Text.Color = Color.Black
                    ' The full day and month are shown when a "00.00"-wide text fits into one slot
                    ' of 2w; otherwise only the month if "00" fits, otherwise nothing. The label
                    ' is centred under the point at y 94.
                    If Diagramm_Fuel.MeasureString("00.00", Font_Distance).Width <= 2 * ColumnWidth Then
                        Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(0), "dd.MM"), Font_Distance, Brush_Text, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(0), "dd.MM"), Font_Distance).Width) / 2, 94)
                    Else
                        If Diagramm_Fuel.MeasureString("00", Font_Distance).Width <= 2 * ColumnWidth Then
                            Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(0), "MM"), Font_Distance, Brush_Text, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(0), "MM"), Font_Distance).Width) / 2, 94)
                        End If
                    End If
                    BasisX_Diagramm = BasisX_Diagramm + (2 * ColumnWidth)
                Next

                'Werte der Kraftstoffkosten AM ENDE zeichnen, damit sie über der Linie liegen
                If Diagramm_Fuel.MeasureString("0.00", Font_Distance).Width <= 2 * ColumnWidth Then
                    ' The label backgrounds are filled in the panel's background colour. Each
                    ' rectangle therefore masks the line and markers behind its text, which only
                    ' works because this pass runs last.
                    Brush_Column.Color = MainOptions.Color_Background_Fuel
                    Brush_Text.Color = Color.Black
                    If MainOptions.Check_ShowValues_Fuel = True Then
                        BasisX_Diagramm = 12 + ColumnWidth * 1.5  'Einschieben, damit die Linie die Mitten der Säulen miteinander verbindet. Diesmal aber neben Breiter Säule
                        ' Same validity test as the markers, so only valid rows get a cost label.
                        For Consumption_Counter As Integer = 0 To TableConsumption.Rows.Count - 1
                            If TableConsumption.Rows(Consumption_Counter)(2) > 0 And TableConsumption.Rows(Consumption_Counter)(5) > -1 Then
                                If MainOptions.Check_MinMaxHighlight = True Then
                                    If Consumption_Counter = KPL_Min_DatumIdx Then
                                        Brush_Text.Color = Color.Green
                                        ' Label box is centred on the point with its bottom edge 1
                                        ' unit above it, leaving room for the larger min/max
                                        ' markers; other points use 0.5 units.
                                        Diagramm_Fuel.FillRectangle(Brush_Column, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 1, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height)
                                        Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance, Brush_Text, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 1)
                                    ElseIf Consumption_Counter = KPL_Max_DatumIdx Then
                                        Brush_Text.Color = Color.Red
                                        Diagramm_Fuel.FillRectangle(Brush_Column, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 1, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height)
                                        Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance, Brush_Text, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 1)
                                    Else
                                        Brush_Text.Color = Color.Black
                                        Diagramm_Fuel.FillRectangle(Brush_Column, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 0.5, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height)
                                        Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance, Brush_Text, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 0.5)
                                    End If
                                Else
                                    Diagramm_Fuel.FillRectangle(Brush_Column, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 0.5, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width, Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height)
                                    Diagramm_Fuel.DrawString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance, Brush_Text, BasisX_Diagramm - (Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Width) / 2, 93 - (TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2) / MAX_ValueY * 35) - Diagramm_Fuel.MeasureString(Format(TableConsumption.Rows(Consumption_Counter)(5) / TableConsumption.Rows(Consumption_Counter)(2), "0.00"), Font_Distance).Height - 0.5)
                                End If
                            End If
                            ' Advances once per row, matching the slot positions used by the line
                            ' and the markers.
                            BasisX_Diagramm = BasisX_Diagramm + (2 * ColumnWidth)     'Ein weiter nach rechts rücken (Säulenbreite + Distanz)
                        Next
                    End If
                End If

                'Werte ausgeben
                Brush_Text.Color = Color.Black
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Diagramm_Fuel.DrawString("Gesamt", Font_Distance_Bold, Brush_Text, 135, 59)
                        Diagramm_Fuel.DrawString("Mittelwert", Font_Distance, Brush_Text, 135, 66)
                    Case "English"
                        Diagramm_Fuel.DrawString("Total", Font_Distance_Bold, Brush_Text, 135, 59)
                        Diagramm_Fuel.DrawString("Average", Font_Distance, Brush_Text, 135, 66)
                    Case Else
                        Diagramm_Fuel.DrawString("Gesamt", Font_Distance_Bold, Brush_Text, 135, 59)
                        Diagramm_Fuel.DrawString("Mittelwert", Font_Distance, Brush_Text, 135, 66)
                End Select
                ' These two words are the same in both languages, so they sit outside the language
                ' switch.
                Diagramm_Fuel.DrawString("Minimum", Font_Distance, Brush_Text, 135, 73)
                Diagramm_Fuel.DrawString("Maximum", Font_Distance, Brush_Text, 135, 80)

                'Werte ausgeben; bei fehlendem Kostenwert (-1) wird ein Fehler angezeigt
                If LCV_Gesamt > -1 Then
                    ' The total is shown only when no row lacked a cost; otherwise the error text
                    ' is shown in its place and no currency is added.
                    Diagramm_Fuel.DrawString(Format(LCV_Gesamt, "0.00"), Font_Distance_Bold, Brush_Text, 170 - (Diagramm_Fuel.MeasureString(Format(LCV_Gesamt, "0.00"), Font_Distance_Bold).Width), 59)
                    Diagramm_Fuel.DrawString(MainOptions.DefCurr.Name, Font_Distance_Bold, Brush_Text, 171, 59)
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Diagramm_Fuel.DrawString("Fehler", Font_Distance_Bold, Brush_Text, 170 - (Diagramm_Fuel.MeasureString("Fehler", Font_Distance_Bold).Width), 59)
                        Case "English"
                            Diagramm_Fuel.DrawString("Error", Font_Distance_Bold, Brush_Text, 170 - (Diagramm_Fuel.MeasureString("Error", Font_Distance_Bold).Width), 59)
                        Case Else
                            Diagramm_Fuel.DrawString("Fehler", Font_Distance_Bold, Brush_Text, 170 - (Diagramm_Fuel.MeasureString("Fehler", Font_Distance_Bold).Width), 59)
                    End Select
                End If
                ' At this point ConsAVG holds the average cost ratio and MaxValue the largest cost
                ' ratio, both reset and recomputed for this panel.
                Diagramm_Fuel.DrawString(Format(ConsAVG, "0.00"), Font_Distance, Brush_Text, 170 - (Diagramm_Fuel.MeasureString(Format(ConsAVG, "0.00"), Font_Distance).Width), 66)
                Diagramm_Fuel.DrawString(Format(KPL_Min, "0.00"), Font_Distance, Brush_Text, 170 - (Diagramm_Fuel.MeasureString(Format(KPL_Min, "0.00"), Font_Distance).Width), 73)
                Diagramm_Fuel.DrawString(Format(MaxValue, "0.00"), Font_Distance, Brush_Text, 170 - (Diagramm_Fuel.MeasureString(Format(MaxValue, "0.00"), Font_Distance).Width), 80)
                Diagramm_Fuel.DrawString(MainOptions.DefCurr.Name & "/" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount"), Font_Distance, Brush_Text, 171, 66)
                Diagramm_Fuel.DrawString(MainOptions.DefCurr.Name & "/" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount"), Font_Distance, Brush_Text, 171, 73)
                Diagramm_Fuel.DrawString(MainOptions.DefCurr.Name & "/" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount"), Font_Distance, Brush_Text, 171, 80)
            End If
        End If
        ' Disposing the Graphics object does not remove what it drew. All the GDI objects created
        ' at the top are released here, whether or not there was data to draw.
        Diagramm_Fuel.Dispose()
        Font_Distance_Titel.Dispose()
        Font_Distance.Dispose()
        Font_Distance_Bold.Dispose()
        Brush_Text.Dispose()
        Brush_Column.Dispose()
        Pen_Black.Dispose()
        Pen_Grid.Dispose()
    End Sub

#End Region

End Class
