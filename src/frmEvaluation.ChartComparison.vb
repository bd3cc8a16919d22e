' Draws the vehicle comparison chart directly onto picEvaluation, in a fixed space of 157.67 by
' 100 units. The upper half shows fuel consumption, with its axis from y 45 up to 10, and the
' lower half shows total costs, from y 93 up to 58. VehCompData entries are paired by index with
' rows of TableCompVeh: column 0 of a row marks that vehicle as selected, and column 1 holds its
' label. A first pass over the selected vehicles finds both axis maxima and checks whether the
' labels fit. Then, for each half in turn, Zeichne_YSkalaDiagramm draws the scale and the bars
' that follow scale each value as value / SkalaMax * 35 units. MainOptions switches choose 2D or
' 3D columns, min/max whiskers, value labels, and whether costs are stacked by category with a
' legend on the right.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    ''' <summary> Procedure for drawing Evaluation Chart
    ''' </summary>
    Private Sub DrawChart_Comparison()
        ' This is the x position of both vertical axes in chart units.
        Const LeftSpace As Integer = 12
        ' Largest total cost of any selected vehicle, used for the lower axis. It starts at 0, so
        ' a total marked -1 can never raise it.
        Dim MaxZeit As Single ' maximale Gesamtkosten
        Dim MaxKraftstoffverbrauch As Single ' maximaler Wert der Verbrauchsachse
        Dim Schriftart, SchriftartF, SchriftartB As Font
        Dim G As Graphics ' Grafik
        Dim xx, yy, zz, VehicleCount As Integer
        ' Column width in chart units. Each vehicle slot is one width of column followed by one
        ' width of gap.
        Dim Breite As Single = 0 ' Breite Fahrzeugsäule
        ' Starts at 0. The bar code reads it as a divisor only after a Zeichne_YSkalaDiagramm call
        ' for that half.
        Dim SkalaMax As Single = 0
        Dim Pen As Pen ' Stift zum Zeichnen
        Dim Zahl As Integer
        Dim IstKleiner As Boolean
        Dim Farbe As System.Drawing.Color
        Dim BrushFill As SolidBrush ' Pinsel zum Malen der Balken
        Dim BrushText As SolidBrush ' Pinsel zum Malen des Textes
        Dim ColorTable As DataTable
        ' Stays True only if every selected vehicle's label fits within 1.5 column widths. A
        ' single label that is too wide suppresses all labels under the cost chart.
        Dim DefaultZeichnen As Boolean
        Dim Kraftstoff As Single = 0
        Dim RechteckX As Single = 0
        ' Depth passed to Draw_3DColumn. 3D columns are also based one unit higher (y 44 or 92
        ' instead of 45 or 93) and are drawn RechteckX wide.
        Dim Tiefe3D As Single
        Dim CoordX, SegmentBaseY, CoordY As Single

        MaxKraftstoffverbrauch = 0
        MaxZeit = 0
        VehicleCount = 0
        Zahl = 0
        IstKleiner = False
        ColorTable = New DataTable
        DefaultZeichnen = True
        ' Font sizes are tiny because the ScaleTransform below enlarges text along with the chart.
        ' SchriftartF (bold) marks the default vehicle, and SchriftartB is used for the two
        ' titles.
        Schriftart = New Font("Microsoft Sans Serif", 2.2)
        SchriftartF = New Font("Microsoft Sans Serif", 2.2, FontStyle.Bold)
        SchriftartB = New Font("Microsoft Sans Serif", 2.3, FontStyle.Bold)
        BrushText = New SolidBrush(Color.Black)
        Pen = New Pen(Color.Black, 0.1)
        ' One brush is reused for every fill, and its Color is changed as drawing proceeds. Each
        ' fill therefore uses whatever colour was last assigned.
        BrushFill = New SolidBrush(MainOptions.Color_Column_Comparison(0))
        Tiefe3D = 0.3

        picEvaluation.BackColor = MainOptions.Color_Background_Comparison
        ' Refresh repaints the box with the new background at once, wiping the previous chart
        ' before drawing on it.
        picEvaluation.Refresh()

        ' A Graphics from CreateGraphics is not retained by the control. Anything drawn here
        ' disappears when picEvaluation repaints itself, unless this procedure runs again.
        G = picEvaluation.CreateGraphics()
        ' Maps a fixed 157.67 by 100 unit space onto the box, so every coordinate below is in
        ' these units whatever the control size. For example, a box 630 pixels wide gives about 4
        ' pixels per unit.
        G.ScaleTransform(picEvaluation.Width / 157.67, picEvaluation.Height / 100) ' umrechnen auf 100 % groß

        Select Case MainOptions.Language
            Case "Deutsch"
                ' When the period index is 2, the title leaves out the StartDate - EndDate range.
                If cmbPeriod.SelectedIndex <> 2 Then
                    G.DrawString("Kraftstoffverbrauch (" & StartDate & " - " & EndDate & ")", SchriftartB, BrushText, 5, 1)
                Else
                    G.DrawString("Kraftstoffverbrauch", SchriftartB, BrushText, 5, 1)
                End If
                G.DrawString("Gesamtkosten", SchriftartB, BrushText, 5, 48)

            Case "English"
                If cmbPeriod.SelectedIndex <> 2 Then
                    G.DrawString("Fuel consumption (" & StartDate & " - " & EndDate & ")", SchriftartB, BrushText, 5, 1)
                Else
                    G.DrawString("Fuel consumption", SchriftartB, BrushText, 5, 1)
                End If
                G.DrawString("Overall costs", SchriftartB, BrushText, 5, 48)

            ' Any other language falls back to the German texts.
            Case Else
                If cmbPeriod.SelectedIndex <> 2 Then
                    G.DrawString("Kraftstoffverbrauch (" & StartDate & " - " & EndDate & ")", SchriftartB, BrushText, 5, 1)
                Else
                    G.DrawString("Kraftstoffverbrauch", SchriftartB, BrushText, 5, 1)
                End If
                G.DrawString("Gesamtkosten", SchriftartB, BrushText, 5, 48)
        End Select

        ' With divided costs, the x axes stop at 100, leaving x 108 onward free for the category
        ' legend. Otherwise they run to 145.
        If MainOptions.Check_DivideCosts_Comparison = True Then
            ' Verbrauchsachse 
            G.DrawLine(Pen, LeftSpace, 45, LeftSpace, 10)
            G.DrawLine(Pen, LeftSpace, 45, 100, 45)
            ' Kostenachse 
            G.DrawLine(Pen, LeftSpace, 93, LeftSpace, 58)
            G.DrawLine(Pen, LeftSpace, 93, 100, 93)
        Else
            ' Verbrauchsachse 
            G.DrawLine(Pen, LeftSpace, 45, LeftSpace, 10)
            G.DrawLine(Pen, LeftSpace, 45, 145, 45)
            ' Kostenachse 
            G.DrawLine(Pen, LeftSpace, 93, LeftSpace, 58)
            G.DrawLine(Pen, LeftSpace, 93, 145, 93)
        End If

        ' After rotating by 270 degrees, a point (x, 0) lands at (0, -x). The unit names therefore
        ' appear vertically at the left edge, at y 25 and y 75, beside the middles of the two
        ' axes. The opposite rotation afterwards restores the transform for everything drawn
        ' below.
        G.RotateTransform(270)
        G.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), Schriftart, BrushText, -25, 0)
        G.DrawString(MainOptions.DefCurr.Name, Schriftart, BrushText, -75, 0)
        G.RotateTransform(-270)

        ' Säulen zeichnen : Verbrauch, ...
        ' Der Verbrauch darf nur dann gezeichnet werden, falls für alle Fahrzeuge Daten gefunden wurden
        If Not IsNothing(VehCompData) And Not IsNothing(TableCompVeh) Then
            ' Rows and data are paired by index, so bars are drawn only when there is exactly one
            ' VehCompData entry per table row. The titles and axes above are shown either way.
            If UBound(VehCompData) = TableCompVeh.Rows.Count - 1 Then
                ' Anzahl Fahrzeuge zählen
                If TableCompVeh.Rows.Count > 0 Then
                    ' Only rows flagged in column 0 are counted. VehicleCount sets the slot width,
                    ' but the loops below still walk every row.
                    For xx = 0 To TableCompVeh.Rows.Count - 1
                        If TableCompVeh.Rows(xx).Item(0) = True Then
                            VehicleCount += 1
                        End If
                    Next
                End If

                If VehicleCount > 0 Then ' es gibt min. 1 Fahrzeug im Diagramm                   
                    If MainOptions.Check_DivideCosts_Comparison = True Then
                        ' With three or fewer vehicles, the width is computed as if three were
                        ' shown, so a few columns are not stretched: (100 - 12) / 7 ≈ 12.57. With
                        ' five vehicles it is 88 / 11 = 8.
                        If VehicleCount <= 3 Then
                            Breite = (100 - LeftSpace) / (3 * 2 + 1)
                        Else
                            Breite = (100 - LeftSpace) / (2 * VehicleCount + 1)
                        End If
                    Else
                        ' In the undivided layout, three or fewer vehicles get a fixed width of 19
                        ' units.
                        If VehicleCount <= 3 Then
                            Breite = 19
                        Else
                            ' Slots need 2n + 1 widths: a leading gap, then a column and a gap per
                            ' vehicle. For n = 5 this gives 133 / 11 ≈ 12.09, so the last column
                            ' ends one width before x 145.
                            Breite = (145 - LeftSpace) / (2 * VehicleCount + 1)
                        End If
                    End If
                    ' Breite des Begrenzungsrechteckes für Summeneffekt festlegen
                    RechteckX = Breite * 0.75

                    ' Maximalen Verbrauch auslesen
                    For xx = 0 To UBound(VehCompData)
                        ' When min/max is shown, the axis must cover the highest whisker;
                        ' otherwise it covers the highest average.
                        If TableCompVeh.Rows(xx).Item(0) = True Then
                            If MainOptions.Check_ShowMinMax_Comparison = True Then
                                If MaxKraftstoffverbrauch < VehCompData(xx).FuelConsMax Then
                                    MaxKraftstoffverbrauch = VehCompData(xx).FuelConsMax
                                End If
                            Else
                                If MaxKraftstoffverbrauch < VehCompData(xx).FuelConsAvg Then
                                    MaxKraftstoffverbrauch = VehCompData(xx).FuelConsAvg
                                End If
                            End If
                            ' maximale Gesamtkosten feststellen
                            If Not IsNothing(VehCompData(xx).CategName) Then
                                ' A total is considered only when each cost has a category name.
                                ' Any cost at -1 or below sets the total to -1 and ends the sum.
                                ' For example, costs 120, 80 and 40 give 240, while 120 and -1
                                ' give -1, which is ignored as a maximum.
                                If UBound(VehCompData(xx).CategName) = UBound(VehCompData(xx).Costs) Then
                                    ' Gesamtkosten 
                                    Kraftstoff = 0
                                    For yy = 0 To UBound(VehCompData(xx).Costs)
                                        If VehCompData(xx).Costs(yy) > -1 Then
                                            Kraftstoff = Kraftstoff + VehCompData(xx).Costs(yy)
                                        Else
                                            Kraftstoff = -1
                                            GoTo NextGesamtkosten
                                        End If
                                    Next
NextGesamtkosten:
                                    If Kraftstoff > MaxZeit Then
                                        MaxZeit = Kraftstoff
                                    End If
                                End If
                            End If

                            ' Kleinheit überprüfen
                            If G.MeasureString(CStr(TableCompVeh.Rows(xx).Item(1)), Schriftart).Width > Breite * 1.5 Then
                                ' This test measures with the regular font, even for the default
                                ' vehicle, whose label is later drawn bold.
                                DefaultZeichnen = False
                            End If
                        End If
                    Next

                    ' Draws the consumption scale between y 45 and 10 from MaxKraftstoffverbrauch.
                    ' The columns below divide by SkalaMax after this call, so a value equal to
                    ' SkalaMax becomes a 35 unit column.
                    Zeichne_YSkalaDiagramm(G, SkalaMax, MaxKraftstoffverbrauch, 45, 10, LeftSpace, Pen, Schriftart, BrushText, 1)
                    ' Säulen zeichnen
                    CoordX = LeftSpace + Breite
                    ' Zahl walks the Color_Column_Comparison palette by row index and also
                    ' advances for unselected rows. A vehicle therefore keeps the same colour
                    ' whatever else is selected.
                    Zahl = 0
                    ' Verbrauchsbalken zeichnen
                    For xx = 0 To UBound(VehCompData)
                        ' Ausführliche Farbauswahl
                        BrushFill.Color = MainOptions.Color_Column_Comparison(Zahl)

                        ' CoordX moves two widths for every selected vehicle, even one whose
                        ' average is not positive and so gets no column. This keeps the slots
                        ' aligned with the cost columns and labels below.
                        If TableCompVeh.Rows(xx).Item(0) = True Then
                            If VehCompData(xx).FuelConsAvg > 0 Then
                                If MainOptions.Check_3D_Comparison = False Then
                                    ' 2D
                                    CoordY = 45 - (VehCompData(xx).FuelConsAvg / SkalaMax * 35)
                                    ' Height is value / SkalaMax * 35, and the top is 45 minus
                                    ' that height. For example, an average of 6 on a scale of 10
                                    ' gives a 21 unit column spanning y 24 to 45.
                                    G.FillRectangle(BrushFill, CoordX, CoordY, Breite, VehCompData(xx).FuelConsAvg / SkalaMax * 35)
                                    G.DrawRectangle(Pen, CoordX, CoordY, Breite, VehCompData(xx).FuelConsAvg / SkalaMax * 35)
                                    ' Minimum und Maximum
                                    If MainOptions.Check_ShowMinMax_Comparison = True Then
                                        ' The whisker is a short tick from 20 % to 80 % of the
                                        ' width at both the maximum and the minimum, joined by a
                                        ' vertical line at the column centre.
                                        CoordY = 45 - (VehCompData(xx).FuelConsMax / SkalaMax * 35)
                                        G.DrawLine(Pen, CoordX + Breite * 0.2F, CoordY, CoordX + Breite * 0.8F, CoordY)
                                        G.DrawLine(Pen, CoordX + Breite * 0.5F, CoordY, CoordX + Breite * 0.5F, 45 - (VehCompData(xx).FuelConsMin / SkalaMax * 35))
                                        CoordY = 45 - (VehCompData(xx).FuelConsMin / SkalaMax * 35)
                                        G.DrawLine(Pen, CoordX + Breite * 0.2F, CoordY, CoordX + Breite * 0.8F, CoordY)
                                    End If
                                    ' Werte draufschreiben
                                    If MainOptions.Check_ShowValues_Comparison = True Then
                                        ' Ist Wert breiter als Säule, dann keinen Wert anzeigen
                                        If G.MeasureString(Format(VehCompData(xx).FuelConsAvg, "0.00"), Schriftart).Width <= 1.5 * Breite Then
                                            ' The value sits on a patch of background colour that
                                            ' starts at the column centre, one and a tenth text
                                            ' heights above the column top. The patch height is
                                            ' always measured with the bold font. BrushFill is set
                                            ' from the palette again at the start of the next row.
                                            BrushFill.Color = MainOptions.Color_Background_Comparison
                                            ' The vehicle whose VehID equals MainOptions.DefVehID
                                            ' is written in bold.
                                            If VehCompData(xx).VehID = MainOptions.DefVehID Then
                                                CoordY = 45 - (VehCompData(xx).FuelConsAvg / SkalaMax * 35) - G.MeasureString("X", SchriftartF).Height * 1.1
                                                G.FillRectangle(BrushFill, CoordX + Breite * 0.5F, CoordY, G.MeasureString(Format(VehCompData(xx).FuelConsAvg, "0.00"), SchriftartF).Width, G.MeasureString("X", SchriftartF).Height)
                                                G.DrawString(Format(VehCompData(xx).FuelConsAvg, "0.00"), SchriftartF, BrushText, CoordX + Breite * 0.5F, CoordY)
                                            Else
                                                CoordY = 45 - (VehCompData(xx).FuelConsAvg / SkalaMax * 35) - G.MeasureString("X", Schriftart).Height * 1.1
                                                G.FillRectangle(BrushFill, CoordX + Breite * 0.5F, CoordY, G.MeasureString(Format(VehCompData(xx).FuelConsAvg, "0.00"), Schriftart).Width, G.MeasureString("X", SchriftartF).Height)
                                                G.DrawString(Format(VehCompData(xx).FuelConsAvg, "0.00"), Schriftart, BrushText, CoordX + Breite * 0.5F, CoordY)
                                            End If
                                        End If
                                    End If
                                Else
                                    ' 3D columns are based at y 44 and are RechteckX wide, so the
                                    ' whisker ticks below are placed on fractions of RechteckX
                                    ' rather than Breite.
                                    CoordY = 44 - (VehCompData(xx).FuelConsAvg / SkalaMax * 35)
                                    Draw_3DColumn(G, CoordX, CoordY, VehCompData(xx).FuelConsAvg / SkalaMax * 35, RechteckX, Tiefe3D, BrushFill, Pen)

                                    ' Minimum und Maximum
                                    If MainOptions.Check_ShowMinMax_Comparison = True Then
                                        CoordY = 44 - (VehCompData(xx).FuelConsMax / SkalaMax * 35)
                                        G.DrawLine(Pen, CoordX + RechteckX * 0.2F, CoordY, CoordX + RechteckX * 0.8F, CoordY)
                                        G.DrawLine(Pen, CoordX + RechteckX * 0.5F, CoordY, CoordX + RechteckX * 0.5F, 44 - (VehCompData(xx).FuelConsMin / SkalaMax * 35))
                                        CoordY = 44 - (VehCompData(xx).FuelConsMin / SkalaMax * 35)
                                        G.DrawLine(Pen, CoordX + RechteckX * 0.2F, CoordY, CoordX + RechteckX * 0.8F, CoordY)
                                    End If
                                    ' Werte draufschreiben
                                    If MainOptions.Check_ShowValues_Comparison = True Then
                                        ' Ist Wert breiter als Säule, dann keinen Wert anzeigen
                                        If G.MeasureString(Format(VehCompData(xx).FuelConsAvg, "0.00"), Schriftart).Width <= 1.5 * Breite Then
                                            ' Value labels in 3D start at half of Breite, not of
                                            ' RechteckX, and rise 1.35 text heights so they clear
                                            ' the top of the 3D column.
                                            BrushFill.Color = MainOptions.Color_Background_Comparison
                                            If VehCompData(xx).VehID = MainOptions.DefVehID Then
                                                CoordY = 44 - (VehCompData(xx).FuelConsAvg / SkalaMax * 35) - G.MeasureString("X", SchriftartF).Height * 1.35
                                                G.FillRectangle(BrushFill, CoordX + Breite * 0.5F, CoordY, G.MeasureString(Format(VehCompData(xx).FuelConsAvg, "0.00"), SchriftartF).Width, G.MeasureString("X", SchriftartF).Height)
                                                G.DrawString(Format(VehCompData(xx).FuelConsAvg, "0.00"), SchriftartF, BrushText, CoordX + Breite * 0.5F, CoordY)
                                            Else
                                                CoordY = 44 - (VehCompData(xx).FuelConsAvg / SkalaMax * 35) - G.MeasureString("X", Schriftart).Height * 1.35
                                                G.FillRectangle(BrushFill, CoordX + Breite * 0.5F, CoordY, G.MeasureString(Format(VehCompData(xx).FuelConsAvg, "0.00"), Schriftart).Width, G.MeasureString("X", SchriftartF).Height)
                                                G.DrawString(Format(VehCompData(xx).FuelConsAvg, "0.00"), Schriftart, BrushText, CoordX + Breite * 0.5, CoordY)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Eine zweite Balke gezeichnet; Abstand dazwischen auch berücksichtigen
                            CoordX = CoordX + 2 * Breite
                        End If
                        ' After the last palette index, the colour counter returns to 0. This runs
                        ' for every row, whether selected or not.
                        If Zahl >= UBound(MainOptions.Color_Column_Comparison) Then
                            Zahl = 0
                        Else
                            Zahl += 1
                        End If
                    Next

                    ' Draws the cost scale between y 93 and 58 from MaxZeit. From here on,
                    ' SkalaMax refers to the cost scale for all bars below.
                    Zeichne_YSkalaDiagramm(G, SkalaMax, MaxZeit, 93, 58, LeftSpace, Pen, Schriftart, BrushText, 1)

                    ' Säulen zeichnen
                    CoordX = LeftSpace + Breite
                    Zahl = 0

                    ' Gesamtkostenbalken zeichnen
                    Determine_ColorTableComparison(ColorTable)
                    For xx = 0 To UBound(VehCompData)
                        If TableCompVeh.Rows(xx).Item(0) = True Then
                            ' The total is recomputed with the same rule as the first pass: any
                            ' cost at -1 or below makes it -1.
                            If Not IsNothing(VehCompData(xx).Costs) And Not IsNothing(VehCompData(xx).CategName) Then
                                If UBound(VehCompData(xx).Costs) = UBound(VehCompData(xx).CategName) Then
                                    ' Gesamtkosten 
                                    Kraftstoff = 0
                                    For yy = 0 To UBound(VehCompData(xx).Costs)
                                        If VehCompData(xx).Costs(yy) > -1 Then
                                            Kraftstoff = Kraftstoff + VehCompData(xx).Costs(yy)
                                        Else
                                            Kraftstoff = -1
                                            GoTo NextGesamtkosten2
                                        End If
                                    Next
NextGesamtkosten2:
                                    ' Only totals above zero get a column and a value label. A
                                    ' vehicle with no costs, or with a -1 total, gets an empty
                                    ' slot but is still labelled below.
                                    If Kraftstoff > 0 Then
                                        If MainOptions.Check_DivideCosts_Comparison = True Then
                                            If MainOptions.Check_3D_Comparison = False Then
                                                ' Segments stack: each starts at the top of the
                                                ' previous one. For example, costs of 100 and 50 on
                                                ' a scale of 200 give heights 17.5 and 8.75. The
                                                ' first spans y 75.5 to 93 and the second y 66.75 to
                                                ' 75.5.
                                                SegmentBaseY = 93
                                            Else
                                                SegmentBaseY = 92
                                            End If

                                            For yy = 0 To UBound(VehCompData(xx).Costs)
                                                CoordY = SegmentBaseY - (VehCompData(xx).Costs(yy) / SkalaMax * 35)

                                                If Not IsNothing(ColorTable) Then
                                                    If ColorTable.Rows.Count > 0 Then
                                                        For zz = 0 To ColorTable.Rows.Count - 1
                                                            ' The colour comes from the first ColorTable row
                                                            ' whose name matches, wrapped by Mod over the length
                                                            ' of Color_Column_Overview. If no name matches,
                                                            ' BrushFill keeps the colour it last had.
                                                            If VehCompData(xx).CategName(yy) = ColorTable.Rows(zz).Item(1) Then
                                                                BrushFill.Color = MainOptions.Color_Column_Overview(zz Mod MainOptions.Color_Column_Overview.Length)
                                                                GoTo FarbeGefunden
                                                            End If
                                                        Next
FarbeGefunden:
                                                    End If
                                                End If

                                                If MainOptions.Check_3D_Comparison = False Then
                                                    ' 2D
                                                    G.FillRectangle(BrushFill, CoordX, CoordY, Breite, VehCompData(xx).Costs(yy) / SkalaMax * 35)
                                                    G.DrawRectangle(Pen, CoordX, CoordY, Breite, VehCompData(xx).Costs(yy) / SkalaMax * 35)
                                                Else
                                                    Draw_3DColumn(G, CoordX, CoordY, VehCompData(xx).Costs(yy) / SkalaMax * 35, RechteckX, Tiefe3D, BrushFill, Pen)
                                                End If
                                                SegmentBaseY = CoordY
                                            Next
                                        Else
                                            ' Undivided totals use the vehicle's row colour from
                                            ' Zahl, the same colour as its consumption column.
                                            BrushFill.Color = MainOptions.Color_Column_Comparison(Zahl)
                                            If MainOptions.Check_3D_Comparison = False Then
                                                CoordY = 93 - (Kraftstoff / SkalaMax * 35)
                                                G.FillRectangle(BrushFill, CoordX, CoordY, Breite, Kraftstoff / SkalaMax * 35)
                                                G.DrawRectangle(Pen, CoordX, CoordY, Breite, Kraftstoff / SkalaMax * 35)
                                            Else
                                                CoordY = (92) - (Kraftstoff / SkalaMax * 35)
                                                Draw_3DColumn(G, CoordX, CoordY, Kraftstoff / SkalaMax * 35, RechteckX, Tiefe3D, BrushFill, Pen)
                                            End If
                                        End If

                                        ' Werte draufschreiben
                                        If MainOptions.Check_ShowValues_Comparison = True Then
                                            ' Ist Wert breiter als Säule, dann keinen Wert anzeigen
                                            If MainOptions.Check_3D_Comparison = False Then
                                                ' The total's value is placed above the column top
                                                ' at the same offsets as the consumption labels. The
                                                ' fit check below uses the regular font.
                                                CoordY = 93 - (Kraftstoff / SkalaMax * 35) - G.MeasureString("X", SchriftartF).Height * 1.1
                                            Else
                                                CoordY = 92 - (Kraftstoff / SkalaMax * 35) - G.MeasureString("X", SchriftartF).Height * 1.35
                                            End If
                                            If G.MeasureString(Format(Kraftstoff, "0.00"), Schriftart).Width <= 1.5 * Breite Then
                                                If VehCompData(xx).VehID = MainOptions.DefVehID Then
                                                    ' The value is centred on the column by subtracting
                                                    ' half its measured width from the column centre.
                                                    G.DrawString(Format(Kraftstoff, "0.00"), SchriftartF, BrushText, CoordX + Breite * 0.5 - G.MeasureString(Format(Kraftstoff, "0.00"), SchriftartF).Width / 2, CoordY)
                                                Else
                                                    G.DrawString(Format(Kraftstoff, "0.00"), Schriftart, BrushText, CoordX + Breite * 0.5 - G.MeasureString(Format(Kraftstoff, "0.00"), Schriftart).Width / 2, CoordY)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Beschriften mit Kennzeichen
                            If DefaultZeichnen = True Then
                                If VehCompData(xx).VehID = MainOptions.DefVehID Then
                                    ' Labels are written at y 94, just under the cost axis and
                                    ' centred on the slot. When DefaultZeichnen is set, this
                                    ' happens for every selected vehicle, whether or not it has
                                    ' columns.
                                    G.DrawString(CStr(TableCompVeh.Rows(xx).Item(1)), SchriftartF, BrushText, CoordX + Breite / 2 - G.MeasureString(CStr(TableCompVeh.Rows(xx).Item(1)), SchriftartF).Width / 2, 94)
                                Else
                                    G.DrawString(CStr(TableCompVeh.Rows(xx).Item(1)), Schriftart, BrushText, CoordX + Breite / 2 - G.MeasureString(CStr(TableCompVeh.Rows(xx).Item(1)), Schriftart).Width / 2, 94)
                                End If
                            End If
                            CoordX = CoordX + 2 * Breite
                        End If
                        ' With divided costs, the segments take their colours from ColorTable, so
                        ' the row colour counter only advances in the undivided layout.
                        If MainOptions.Check_DivideCosts_Comparison = False Then
                            If Zahl >= UBound(MainOptions.Color_Column_Comparison) Then
                                Zahl = 0
                            Else
                                Zahl += 1
                            End If
                        End If
                    Next

                    If MainOptions.Check_DivideCosts_Comparison = True Then
                        ' bei richtig eingestelltem Check_DivideCosts_Comparison
                        Zahl = 0
                        ' The legend column starts at x 108: a 10 by 3 swatch, with its name
                        ' starting at x 123.
                        CoordX = 108
                        CoordY = 48

                        If Not IsNothing(ColorTable) Then
                            If ColorTable.Rows.Count > 0 Then
                                For xx = 0 To ColorTable.Rows.Count - 1
                                    ' Zahl counts legend rows from 0 and picks each swatch colour
                                    ' from Color_Column_Overview. It restarts at 0 after the last
                                    ' index of Color_Column_Comparison.
                                    BrushFill.Color = MainOptions.Color_Column_Overview(Zahl)
                                    G.FillRectangle(BrushFill, CoordX, CoordY, 10, 3)
                                    G.DrawRectangle(Pen, CoordX, CoordY, 10, 3)
                                    CoordX = 123
                                    G.DrawString(CStr(ColorTable.Rows(xx).Item(1)), Schriftart, BrushText, CoordX, CoordY)
                                    If Zahl >= UBound(MainOptions.Color_Column_Comparison) Then
                                        Zahl = 0
                                    Else
                                        Zahl += 1
                                    End If
                                    ' Legend rows are 6 units apart, starting at y 48. After seven
                                    ' rows y reaches 90; if rows are left, the ellipsis line is
                                    ' written there, and the legend stops.
                                    CoordY = CoordY + 2 * 3
                                    CoordX = 108
                                    ' The ellipsis appears only when rows remain. Exactly seven
                                    ' categories are all shown without an ellipsis, while with
                                    ' eight, the eighth is replaced by the ellipsis at y 90.
                                    If CoordY >= 90 And xx < ColorTable.Rows.Count - 1 Then
                                        ' zu viele Zeilen
                                        Select Case MainOptions.Language
                                            Case "Deutsch"
                                                G.DrawString("...und weitere...", Schriftart, BrushText, CoordX, CoordY)
                                            Case "English"
                                                G.DrawString("...and more...", Schriftart, BrushText, CoordX, CoordY)
                                            Case Else
                                                G.DrawString("...und weitere...", Schriftart, BrushText, CoordX, CoordY)
                                        End Select
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If

                End If
            End If
        End If

        ' Every GDI object created above is released here, including on paths that drew no bars.
        G.Dispose()
        Pen.Dispose()
        BrushFill.Dispose()
        BrushText.Dispose()
        Schriftart.Dispose()
        SchriftartF.Dispose()
        SchriftartB.Dispose()

    End Sub

End Class
