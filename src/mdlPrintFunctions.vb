''' <summary>
''' Renders printable charts with GDI+ onto a caller-supplied Graphics, placing its elements at
''' fixed fractions of Rect_Frame's width and height so the layout scales with the frame. Four chart
''' routines read DataTables or the shared VehCompData array, and take wording, units, colors and
''' on/off switches from MainOptions. Any language setting other than English prints German text.
''' Each bar or line chart first scans its data for a maximum and passes it with YInterValue to
''' Zeichne_YSkalaDiagramm to draw the y-scale; afterwards it divides values by YInterValue to get
''' pixel heights. Draw_3DColumn is the shared helper that turns a flat bar into a shaded box for
''' the 3D variants.
''' </summary>
Module mdlPrintFunctions

    ''' <summary>
    ''' Draws two stacked charts in one frame. The upper one, from 0.10 to 0.45 of the height, shows
    ''' column 4 of each row as a bar and lists best, worst and average on the right. The lower one,
    ''' from 0.58 to 0.93, plots column 5 divided by column 2 as dots joined by a line and lists
    ''' total, average, minimum and maximum. Column 0 supplies the date labels. A column 5 value of
    ''' -1 or less marks a row without a usable cost. Both charts share ColWidth, so bar i and dot i
    ''' sit in the same horizontal slot.
    ''' </summary>
    Public Sub PrintChart_FuelConsumption(ByRef Graphic As Drawing.Graphics, ByRef Rect_Frame As Drawing.Rectangle, ByVal Table_Consumption As DataTable)

        ' Define the graphic print constants
        Dim YAxisLegendWidth As Single = 0
        ' Passed to Zeichne_YSkalaDiagramm together with MaxY. Afterwards every bar, dot and line
        ' position divides by it and multiplies by 0.35 of the frame height, the height of each
        ' chart area. A value equal to YInterValue therefore reaches the top of its chart.
        Dim YInterValue As Single = 0
        ' Largest value in the chart being built: column 4 during the upper pass, and cost per
        ' fuel unit during the lower pass. It starts at 0, so zero or negative data never raises
        ' it.
        Dim MaxY As Single = 0
        Dim ColWidth As Single = 0
        Dim TextPosX As Single = 0
        ' Records whether a positive row has already seeded the running extremes. Without it, the
        ' starting value of 0 would win every lower-is-better comparison. It is cleared again
        ' before the cost pass seeds MinFuelCost.
        Dim FoundFirstValue As Boolean = False
        ' Best and worst column 4 values and their row numbers; the row numbers choose the green
        ' and red bars. When no row is positive they remain 0 and row 0, and row 0 then draws no
        ' bar anyway.
        Dim BestFuelCost As Single = 0
        Dim BestFuelCostIndex As Integer = 0
        Dim WorstFuelCost As Single = 0
        Dim WorstFuelCostIndex As Integer = 0
        ' Lowest cost per fuel unit and its row. Only rows with column 2 above 0 and column 5
        ' above -1 are considered.
        Dim MinFuelCost As Single = 0
        Dim MinFuelCostIndex As Integer = 0
        ' Row of the highest cost per fuel unit. It is updated only when a ratio exceeds the
        ' running MaxY, which starts at 0, so it stays row 0 if no ratio is positive.
        Dim MaxFuelCostIndex As Integer = 0
        ' Sum of column 5 over all rows. Once any row has -1 or less there, it becomes -1 and
        ' stays there, because later additions run only while it is above -1. The panel then
        ' prints an error word instead of a total.
        Dim FuelCostTotal As Single = 0
        Dim AvgFuelCost As Single = 0
        ' Number of rows that entered the current average. The average is an unweighted mean of
        ' per-row values, so a row with little fuel counts as much as one with a lot.
        Dim AvgFuelCount As Integer = 0
        ' Depth ratio passed to Draw_3DColumn. The box depth is the front width times 0.3 sideways
        ' and a third of that upward. A 15-unit front gets a depth of 4.5 across and 1.5 up.
        Dim ColRefWidth As Single = 0.3 ' Reference width for a 3D column
        ' Page y of the top edge of the current bar; the bar's height runs downward from here to
        ' the baseline.
        Dim NewYCoordinate As Single
        Dim AvgFuelCostSum As Single = 0

        ' Define graphic tools
        Dim brush_text As New Drawing.SolidBrush(Drawing.Color.Black)
        Dim font_standard As New Drawing.Font("Arial", 10)
        Dim font_standard_fat As New Drawing.Font("Arial", 10, Drawing.FontStyle.Bold)
        Dim font_standard_small As New Drawing.Font("Arial", 8)
        Dim font_standard_small_fat As New Drawing.Font("Arial", 8, Drawing.FontStyle.Bold)
        ' Thin black pen for the axes, bar outlines and scale.
        Dim pen_visible As New Drawing.Pen(Drawing.Color.Black, 0.1)
        ' Recolored to MainOptions.Color_Line_FuelCost before the lower chart. It then draws the
        ' cost line and the outline of each dot, and highlighted dots switch it to green or red.
        Dim pen_invisible As New Drawing.Pen(Drawing.Color.Black, 0.1)
        ' A single brush is reused for the bars, the cost dots and the label backgrounds, so its
        ' color is reassigned before each use. It starts in the configured bar color.
        Dim brush_column As New Drawing.SolidBrush(MainOptions.Color_Column_FuelConsumption)

        'Draw the y-axis heading
        Select Case MainOptions.Language
            ' Only the exact setting English gets English text; Deutsch and every other value
            ' print German. The first heading tops the upper chart. The second, at 0.488 of the
            ' height, sits just above the lower chart, whose area begins at 0.58.
            Case "Deutsch"
                Graphic.DrawString("Kraftstoffverbrauch [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.008))
                Graphic.DrawString("Kraftstoffkosten [" & MainOptions.DefCurr.Name & " / " & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.488))
            Case "English"
                Graphic.DrawString("Fuel consumption [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.008))
                Graphic.DrawString("Fuel costs [" & MainOptions.DefCurr.Name & " / " & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.488))
            Case Else
                Graphic.DrawString("Kraftstoffverbrauch [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.008))
                Graphic.DrawString("Kraftstoffkosten [" & MainOptions.DefCurr.Name & " / " & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.488))
        End Select

        'Draw the bounding axes of the first chart
        Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45), CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.1))
        ' The x axis stops at 0.70 of the width so the panel of figures, from 0.71 to about 0.91
        ' of the width, stays clear. Both axes of the upper chart meet at x = 0.07 and y = 0.45 of
        ' the frame.
        Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45), CSng(Rect_Frame.Left + Rect_Frame.Width * 0.7), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45))

        'Draw the bounding axes of the second chart
        Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.93), CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.58))
        ' The lower chart repeats this layout with its baseline at 0.93 and its top at 0.58. Both
        ' charts are therefore 0.35 of the frame height tall, the factor all heights below are
        ' scaled to.
        Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.93), CSng(Rect_Frame.Left + Rect_Frame.Width * 0.7), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.93))

        ' Draw the chart content
        If Not IsNothing(Table_Consumption) Then

            ' If the consumption table contains values then...
            If Table_Consumption.Rows.Count > 0 Then

                ' First determine the column width for all chart columns
                If Table_Consumption.Rows.Count <= 10 Then
                    ' With up to ten rows the axis width is split as if there were ten: 21 equal
                    ' units, one per bar and one per gap plus a leading gap. For a 1000-wide frame
                    ' that is 630 / 21 = 30. Five rows then fill less than half the axis instead
                    ' of turning into very wide bars.
                    ColWidth = CSng(Rect_Frame.Width * (0.7 - 0.07) / 21)
                Else
                    ' Above ten rows there are 2n + 1 units, so the bars shrink to fit. Twenty
                    ' rows on a 1000-wide frame give 630 / 41 ≈ 15.4 per unit.
                    ColWidth = CSng(Rect_Frame.Width * (0.7 - 0.07) / (2 * Table_Consumption.Rows.Count + 1))
                End If
                ' Front width for 3D bars. A front of 0.75 of the slot plus a depth of 0.3 of that
                ' gives 0.975 of ColWidth, so the box's side face stays within the bar's own slot.
                YAxisLegendWidth = CSng(ColWidth * 0.75)

                ' Determine the maximum, the best and the worst value
                For i = 0 To Table_Consumption.Rows.Count - 1 Step 1

                    ' Get the maximum value for the diagram
                    If MaxY < Table_Consumption.Rows(i).Item(4) Then MaxY = Table_Consumption.Rows(i).Item(4)

                    ' Calculate the average, best and worst fuel consumption
                    If Table_Consumption.Rows(i).Item(4) > 0.0 Then
                        ' Only positive column 4 values feed the average and the extremes. Zero or
                        ' negative rows are ignored here and later draw no bar.
                        AvgFuelCostSum += Table_Consumption.Rows(i).Item(4) : AvgFuelCount += 1
                        If Not FoundFirstValue Then
                            ' The first positive row becomes both best and worst. A table with a
                            ' single valid row therefore marks the same row as both.
                            BestFuelCost = Table_Consumption.Rows(i).Item(4) : BestFuelCostIndex = i
                            WorstFuelCost = Table_Consumption.Rows(i).Item(4) : WorstFuelCostIndex = i
                            FoundFirstValue = True
                        Else
                            ' Which end counts as best depends on the unit index: for indexes up
                            ' to 3 a lower value is best, above 3 a higher value is best. With
                            ' 6.5, 5.8 and 7.2 and an index of 3 or less, best is 5.8 (row 1) and
                            ' worst is 7.2 (row 2).
                            If MainOptions.UnitFuelConsumption <= 3 Then
                                ' The strict comparisons keep the earliest row when values tie, so
                                ' only one row of a tie is highlighted.
                                If Table_Consumption.Rows(i).Item(4) < BestFuelCost Then BestFuelCost = Table_Consumption.Rows(i).Item(4) : BestFuelCostIndex = i
                                If Table_Consumption.Rows(i).Item(4) > WorstFuelCost Then WorstFuelCost = Table_Consumption.Rows(i).Item(4) : WorstFuelCostIndex = i
                            Else
                                If Table_Consumption.Rows(i).Item(4) > BestFuelCost Then BestFuelCost = Table_Consumption.Rows(i).Item(4) : BestFuelCostIndex = i
                                If Table_Consumption.Rows(i).Item(4) < WorstFuelCost Then WorstFuelCost = Table_Consumption.Rows(i).Item(4) : WorstFuelCostIndex = i
                            End If
                        End If
                    End If
                Next
                ' The guard leaves the average at 0 when no row was positive, instead of dividing
                ' by zero. For the values 6.5, 5.8 and 7.2 the average is 6.5.
                If AvgFuelCount > 0 Then AvgFuelCost = CSng(AvgFuelCostSum / AvgFuelCount)

                ' Determine the bounding width of the chart frame for the column part and the scales thereof (from 0 up to MaxVolume)
                Zeichne_YSkalaDiagramm(Graphic, YInterValue, MaxY, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.1)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), pen_visible, font_standard_small, brush_text, CSng(Rect_Frame.Width * 0.005))

                ' Draw all chart columns
                TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)) + ColWidth
                ' Bar i starts at the axis plus ColWidth plus i × 2 × ColWidth. The loop keeps
                ' that spacing by advancing TextPosX for every row, whether the row is drawn or
                ' not.
                For i = 0 To Table_Consumption.Rows.Count - 1 Step 1

                    ' Draw the columns employing all bounding scales
                    If Table_Consumption.Rows(i).Item(4) > 0 Then

                        ' Highlight the best and the worst entry
                        If MainOptions.Check_MinMaxHighlight Then
                            ' Green is tested first, so a row that is both best and worst is shown
                            ' green. The text color changes with the bar so the value label
                            ' matches it.
                            If i = BestFuelCostIndex Then
                                brush_column.Color = Drawing.Color.Green
                                brush_text.Color = Drawing.Color.Green
                            ElseIf i = WorstFuelCostIndex Then
                                brush_column.Color = Drawing.Color.Red
                                brush_text.Color = Drawing.Color.Red
                            Else
                                ' Other rows return to the configured bar color and black text,
                                ' undoing the previous row's highlight. With highlighting off, the
                                ' colors are not changed here.
                                brush_column.Color = MainOptions.Color_Column_FuelConsumption
                                brush_text.Color = Drawing.Color.Black
                            End If
                        End If

                        ' Decide whether to draw a 2D or 3D bar
                        If Not MainOptions.Check_Chart_3D_Fuel Then

                            ' The bar rises from the baseline at 0.45 of the height by value /
                            ' YInterValue × 0.35 of the height. Frame height 1000, YInterValue 10
                            ' and value 6.5 give a height of 227.5, so the top lies 450 − 227.5 =
                            ' 222.5 below the frame top.
                            NewYCoordinate = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 - CSng(Table_Consumption.Rows(i).Item(4) / YInterValue * (Rect_Frame.Height * 0.35)))
                            Graphic.FillRectangle(brush_column, TextPosX, NewYCoordinate, ColWidth, CSng(Table_Consumption.Rows(i).Item(4) / YInterValue * (Rect_Frame.Height * 0.35)))
                            Graphic.DrawRectangle(pen_visible, TextPosX, NewYCoordinate, ColWidth, CSng(Table_Consumption.Rows(i).Item(4) / YInterValue * (Rect_Frame.Height * 0.35)))

                            ' Draw the values in the center of the columns
                            If Graphic.MeasureString("0.00", font_standard).Width <= 2 * ColWidth Then
                                ' The fit test measures a four-character sample in the 10-point
                                ' font, which is wider than the 8-point label actually drawn. It
                                ' is compared against a full slot of two column widths.
                                If MainOptions.Check_ShowValues_Fuel Then
                                    ' The label is centered on the bar by subtracting half its
                                    ' measured width from the bar's middle. It sits one text line
                                    ' above the bar's top.
                                    If Table_Consumption.Rows(i).Item(4) > 0.0 Then Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(4), "0.00"), font_standard_small, brush_text, CSng((TextPosX + (ColWidth / 2)) - (Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(4), "0.00"), font_standard_small)).Width / 2), CSng(NewYCoordinate - (Graphic.MeasureString("X", font_standard_small)).Height))
                                End If
                            End If
                        Else

                            ' 3D bars stand on 0.44 instead of 0.45 of the height, one percent of
                            ' the height above the axis line.
                            NewYCoordinate = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.44 - CSng(Table_Consumption.Rows(i).Item(4) / YInterValue * (Rect_Frame.Height * 0.35)))
                            ' The width passed is YAxisLegendWidth (0.75 of ColWidth), not
                            ' ColWidth, so the front face plus the depth fits the slot.
                            Draw_3DColumn(Graphic, TextPosX, NewYCoordinate, CSng(Table_Consumption.Rows(i).Item(4) / YInterValue * (Rect_Frame.Height * 0.35)), YAxisLegendWidth, ColRefWidth, brush_column, pen_visible)

                            ' Draw the values in the center of the columns
                            If Graphic.MeasureString("0.00", font_standard).Width <= 2 * ColWidth Then
                                If MainOptions.Check_ShowValues_Fuel Then
                                    ' The label is raised by 1.1 text lines instead of one, to
                                    ' clear the top face, which rises above the front edge by a
                                    ' third of the depth.
                                    If Table_Consumption.Rows(i).Item(4) > 0.0 Then Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(4), "0.00"), font_standard_small, brush_text, CSng((TextPosX + (ColWidth / 2)) - (Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(4), "0.00"), font_standard_small)).Width / 2), CSng(NewYCoordinate - (Graphic.MeasureString("X", font_standard_small)).Height * 1.1))
                                End If
                            End If
                        End If
                    End If
                    ' Every row advances by one full slot. Empty rows leave a gap, and bar i stays
                    ' above dot i of the lower chart, which uses the same step.
                    TextPosX += 2 * ColWidth
                Next

                ' Draw additional information on the right
                brush_text.Color = Drawing.Color.Black
                ' Labels of the upper panel are placed at 0.71 of the width, in rows at 0.11, 0.18
                ' and 0.25 of the height. The average line is bold.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Graphic.DrawString("Mittelwert", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.11)))
                        Graphic.DrawString("Bester", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.18)))
                        Graphic.DrawString("Schlechtester", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.25)))
                    Case "English"
                        Graphic.DrawString("Average", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.11)))
                        Graphic.DrawString("Best cons.", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.18)))
                        Graphic.DrawString("Worst cons.", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.25)))
                    Case Else
                        Graphic.DrawString("Mittelwert", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.11)))
                        Graphic.DrawString("Bester", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.18)))
                        Graphic.DrawString("Schlechtester", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.25)))
                End Select
                ' Figures are right-aligned on 0.9 of the width by starting at 0.9 minus their
                ' measured width, and the unit follows at 0.91. With no positive rows all three
                ' figures print as 0.00.
                Graphic.DrawString(Format(AvgFuelCost, "0.00"), font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString(Format(AvgFuelCost, "0.00"), font_standard_small_fat)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.11)))
                Graphic.DrawString(Format(BestFuelCost, "0.00"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString(Format(BestFuelCost, "0.00"), font_standard_small)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.18)))
                Graphic.DrawString(Format(WorstFuelCost, "0.00"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString(Format(WorstFuelCost, "0.00"), font_standard_small)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.25)))
                ' The same consumption unit name labels all three rows of the upper panel, bold on
                ' the average row to match its figure.
                Graphic.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.91)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.11)))
                Graphic.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.91)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.18)))
                Graphic.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.91)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.25)))

                ' Reset the variables and brushes for the second part of the diagram
                MaxY = 0
                ' The cost pass reuses these accumulators, so they return to their starting values
                ' here. MinFuelCost and FuelCostTotal were not touched by the upper pass and still
                ' hold 0.
                MaxFuelCostIndex = 0
                AvgFuelCostSum = 0
                AvgFuelCount = 0
                AvgFuelCost = 0
                FoundFirstValue = False
                ' Dots take the configured cost-line color, and pen_invisible gets the same color
                ' for the line and the dot outlines.
                brush_column.Color = MainOptions.Color_Line_FuelCost
                pen_invisible.Color = MainOptions.Color_Line_FuelCost

                ' Determine the total, minimum, maximum and average fuel cost values
                For i = 0 To Table_Consumption.Rows.Count - 1 Step 1

                    ' A row counts toward the total only when column 5 is above -1. At -1 or less,
                    ' the total turns into the error marker instead.
                    If Table_Consumption.Rows(i).Item(5) > -1 Then
                        ' Adds only while no earlier row has set the error marker, so the marker
                        ' stays at -1.
                        If FuelCostTotal > -1 Then FuelCostTotal += Table_Consumption.Rows(i).Item(5)
                        If Table_Consumption.Rows(i).Item(2) > 0 Then
                            ' Per-unit cost is column 5 divided by column 2, and it requires
                            ' column 2 above 0. A cost of 70 for 50 units gives 1.40, and 66 for
                            ' 40 gives 1.65. The average of the two rows is 1.525, not the pooled
                            ' 136 / 90 ≈ 1.511.
                            AvgFuelCount += 1 : AvgFuelCostSum += Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2)
                            ' Tracks the largest ratio both as the scale maximum and as the
                            ' red-highlighted row. The strict comparison keeps the first of equal
                            ' ratios.
                            If MaxY < Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) Then MaxY = Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) : MaxFuelCostIndex = i
                            If Not FoundFirstValue Then
                                ' The first valid ratio seeds the minimum, so the starting value
                                ' of 0 does not remain the minimum.
                                MinFuelCost = Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) : MinFuelCostIndex = i
                                FoundFirstValue = True
                            Else
                                If Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) < MinFuelCost Then MinFuelCost = Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) : MinFuelCostIndex = i
                            End If
                        End If
                    Else
                        ' Marks the total as unknown; no later row can clear it.
                        FuelCostTotal = -1
                    End If
                Next
                ' Mean over the rows counted above. It stays 0 when no row has both a fuel amount
                ' and a valid cost.
                If AvgFuelCount > 0 Then AvgFuelCost = CSng(AvgFuelCostSum / AvgFuelCount)

                ' Determine the bounding width of the chart frame for the cost part 
                ' and the scales thereof (from 0 up to the maximum value)
                Zeichne_YSkalaDiagramm(Graphic, YInterValue, MaxY, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.58)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), pen_visible, font_standard_small, brush_text, CSng(Rect_Frame.Width * 0.005))

                ' Draw the lines to connect all cost ticks
                TextPosX = CSng(CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07) + ColWidth * 1.5)
                ' Segments join consecutive rows only, so a single row has nothing to join.
                If Table_Consumption.Rows.Count > 1 Then
                    For i = 1 To Table_Consumption.Rows.Count - 1 Step 1
                        ' Both ends of a segment must be plottable. If either row lacks a fuel
                        ' amount or has an invalid cost, that segment is left out, and the line
                        ' shows a gap rather than bridging to the next valid row. VB's And
                        ' evaluates all four comparisons every time.
                        If Table_Consumption.Rows(i).Item(2) > 0 And Table_Consumption.Rows(i - 1).Item(2) > 0 And _
                           Table_Consumption.Rows(i).Item(5) > -1 And Table_Consumption.Rows(i - 1).Item(5) > -1 Then
                            ' TextPosX is the center of slot i − 1 (axis + 1.5 ColWidth + 2
                            ' ColWidth × (i − 1)), and the line runs to the next slot center. Each
                            ' y is the baseline at 0.93 minus ratio / YInterValue × 0.35 of the
                            ' height.
                            Graphic.DrawLine(pen_invisible, TextPosX, CSng((Rect_Frame.Top + (Rect_Frame.Height * 0.93)) - Table_Consumption.Rows(i - 1).Item(5) / Table_Consumption.Rows(i - 1).Item(2) / YInterValue * Rect_Frame.Height * 0.35), CSng(TextPosX + 2 * ColWidth), CSng((Rect_Frame.Top + (Rect_Frame.Height * 0.93)) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35))
                        End If
                        ' Advances for every pair, drawn or skipped, so later segments stay on
                        ' their slot centers.
                        TextPosX += 2 * ColWidth
                    Next
                End If

                ' Draw all cost ticks
                TextPosX = CSng(CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07) + ColWidth * 1.5)
                ' Dots sit at slot centers, half a column to the right of the matching bar's left
                ' edge in the upper chart. Each dot therefore lines up with the middle of its bar.
                For i = 0 To Table_Consumption.Rows.Count - 1 Step 1

                    ' Draw the ticks employing all bounding scales
                    If Table_Consumption.Rows(i).Item(2) > 0 And Table_Consumption.Rows(i).Item(5) > -1 Then

                        ' Highlight the minimum and the maximum entry
                        If MainOptions.Check_MinMaxHighlight Then
                            ' Minimum is tested first, so with only one valid row that row turns
                            ' green. The dot, outline and text colors switch together.
                            If i = MinFuelCostIndex Then
                                brush_column.Color = Drawing.Color.Green
                                pen_invisible.Color = Drawing.Color.Green
                                brush_text.Color = Drawing.Color.Green
                                ' Highlighted dots are 0.008 of the frame width across. Their top
                                ' edge is lifted by half that diameter, so the dot is vertically
                                ' centered on the value.
                                Graphic.FillEllipse(brush_column, CSng(TextPosX - 1), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.008), CSng(Rect_Frame.Width * 0.008))
                                Graphic.DrawEllipse(pen_invisible, CSng(TextPosX - 1), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.008), CSng(Rect_Frame.Width * 0.008))
                            ElseIf i = MaxFuelCostIndex Then
                                brush_column.Color = Drawing.Color.Red
                                brush_text.Color = Drawing.Color.Red
                                pen_invisible.Color = Drawing.Color.Red
                                Graphic.FillEllipse(brush_column, CSng(TextPosX - 1), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.008), CSng(Rect_Frame.Width * 0.008))
                                Graphic.DrawEllipse(pen_invisible, CSng(TextPosX - 1), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.008), CSng(Rect_Frame.Width * 0.008))
                            Else
                                brush_column.Color = MainOptions.Color_Line_FuelCost
                                brush_text.Color = Drawing.Color.Black
                                pen_invisible.Color = MainOptions.Color_Line_FuelCost
                                ' Ordinary dots are half that size, 0.004 of the width. They are
                                ' lifted by 0.002 of the width for the same vertical centering.
                                Graphic.FillEllipse(brush_column, CSng(TextPosX - 0.5), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.002), CSng(Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.004))
                                Graphic.DrawEllipse(pen_invisible, CSng(TextPosX - 0.5), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.002), CSng(Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.004))
                            End If
                        Else
                            ' Without highlighting, every dot uses the small size and the
                            ' cost-line colors set before the loop.
                            Graphic.FillEllipse(brush_column, CSng(TextPosX - 0.5), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.002), CSng(Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.004))
                            Graphic.DrawEllipse(pen_invisible, CSng(TextPosX - 0.5), CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Rect_Frame.Width * 0.002), CSng(Rect_Frame.Width * 0.004), CSng(Rect_Frame.Width * 0.004))
                        End If
                    End If
                    ' Date labels are always black, whatever highlight color the dot used.
                    brush_text.Color = Drawing.Color.Black

                    ' A date is drawn for every row, valid or not. Day and month are shown when a
                    ' five-character sample fits two column widths; otherwise the month alone if
                    ' two characters fit; otherwise nothing.
                    If Graphic.MeasureString("00.00", font_standard_small).Width <= 2 * ColWidth Then
                        ' Centered on the slot by half the text width, measured in the 10-point
                        ' font although the label uses the 8-point font. It sits just under the
                        ' lower axis, at 0.94 of the height.
                        Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(0), "dd.MM"), font_standard_small, brush_text, CSng(TextPosX - (Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(0), "dd.MM"), font_standard)).Width / 2), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.94)))
                    ElseIf Graphic.MeasureString("00", font_standard_small).Width <= 2 * ColWidth Then
                        Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(0), "MM"), font_standard_small, brush_text, CSng(TextPosX - (Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(0), "MM"), font_standard)).Width / 2), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.94)))
                    End If
                    ' Same slot step as the bars and the line segments.
                    TextPosX += 2 * ColWidth
                Next

                ' Draw the fuel cost values if they fit between the ticks
                If Graphic.MeasureString("0.00", font_standard_small).Width <= 2 * ColWidth Then

                    ' Draw the values above the fuel cost ticks
                    brush_column.Color = MainOptions.Color_Background_Fuel
                    ' brush_column now paints a box in the chart background color behind each
                    ' number, so the cost line does not run through the digits. The text starts
                    ' out black.
                    brush_text.Color = Drawing.Color.Black
                    ' Numbers appear only when the value switch is on. The enclosing fit test uses
                    ' the 8-point font that the labels are drawn in.
                    If MainOptions.Check_ShowValues_Fuel Then
                        ' Starts again at the first slot center, the same x the dots used.
                        TextPosX = CSng(CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07) + ColWidth * 1.5)
                        For i = 0 To Table_Consumption.Rows.Count - 1 Step 1
                            ' Same validity rule as the dots, so every number belongs to a drawn
                            ' dot.
                            If Table_Consumption.Rows(i).Item(2) > 0 And Table_Consumption.Rows(i).Item(5) > -1 Then
                                If MainOptions.Check_MinMaxHighlight Then
                                    If i = MinFuelCostIndex Then
                                        brush_text.Color = Drawing.Color.Green
                                        ' The box and the number are centered on the slot. Their
                                        ' bottom sits 0.005 of the width above the value, which
                                        ' clears the large dot, whose radius is 0.004 of the
                                        ' width.
                                        Graphic.FillRectangle(brush_column, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.005), Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width, Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height)
                                        Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small, brush_text, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.005))
                                    ElseIf i = MaxFuelCostIndex Then
                                        brush_text.Color = Drawing.Color.Red
                                        Graphic.FillRectangle(brush_column, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.005), Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width, Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height)
                                        Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small, brush_text, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.005))
                                    Else
                                        brush_text.Color = Drawing.Color.Black
                                        ' For ordinary dots the gap shrinks to 0.003 of the width,
                                        ' again just more than the small dot's radius of 0.002.
                                        Graphic.FillRectangle(brush_column, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.003), Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width, Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height)
                                        Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small, brush_text, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.003))
                                    End If
                                Else ' Draw the values without highlighting
                                    ' Unhighlighted numbers use the ordinary gap and the black
                                    ' text color set before the loop.
                                    Graphic.FillRectangle(brush_column, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.003), Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width, Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height)
                                    Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small, brush_text, TextPosX - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Width / 2, CSng((Rect_Frame.Top + Rect_Frame.Height * 0.93) - Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2) / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(5) / Table_Consumption.Rows(i).Item(2), "0.00"), font_standard_small).Height - Rect_Frame.Width * 0.003))
                                End If
                            End If
                            ' Advances for every row, so numbers stay above their own dots.
                            TextPosX += 2 * ColWidth
                        Next
                    End If
                End If

                ' Draw additional information on the right
                brush_text.Color = Drawing.Color.Black
                ' Labels of the lower panel sit at 0.59, 0.66, 0.73 and 0.80 of the height.
                ' Minimum and Maximum need no translation and are drawn once for all languages.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Graphic.DrawString("Gesamt", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                        Graphic.DrawString("Mittelwert", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.66)))
                    Case "English"
                        Graphic.DrawString("Total", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                        Graphic.DrawString("Average", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.66)))
                    Case Else
                        Graphic.DrawString("Gesamt", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                        Graphic.DrawString("Mittelwert", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.66)))
                End Select
                Graphic.DrawString("Minimum", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.73)))
                Graphic.DrawString("Maximum", font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.8)))
                ' The total with the currency name is shown only when no row carried the error
                ' marker. Otherwise the translated error word is right-aligned in its place and
                ' the currency is left out.
                If FuelCostTotal > -1 Then
                    Graphic.DrawString(Format(FuelCostTotal, "0.00"), font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString(Format(FuelCostTotal, "0.00"), font_standard_small_fat)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                    Graphic.DrawString(MainOptions.DefCurr.Name, font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.91)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Graphic.DrawString("Fehler", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString("Fehler", font_standard_small_fat)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                        Case "English"
                            Graphic.DrawString("Error", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString("Error", font_standard_small_fat)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                        Case Else
                            Graphic.DrawString("Fehler", font_standard_small_fat, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString("Fehler", font_standard_small_fat)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.59)))
                    End Select
                End If
                ' Average, minimum and maximum per fuel unit, right-aligned at 0.9 of the width
                ' like the upper panel. The maximum row prints MaxY, which the cost loop filled
                ' with the largest ratio. With no valid rows all three read 0.00.
                Graphic.DrawString(Format(AvgFuelCost, "0.00"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString(Format(AvgFuelCost, "0.00"), font_standard_small)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.66)))
                Graphic.DrawString(Format(MinFuelCost, "0.00"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString(Format(MinFuelCost, "0.00"), font_standard_small)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.73)))
                Graphic.DrawString(Format(MaxY, "0.00"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9) - (Graphic.MeasureString(Format(MaxY, "0.00"), font_standard_small)).Width), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.8)))
                ' Unit column for the three ratio rows: currency per fuel unit.
                Graphic.DrawString(MainOptions.DefCurr.Name & "/" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.91)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.66)))
                Graphic.DrawString(MainOptions.DefCurr.Name & "/" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.91)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.73)))
                Graphic.DrawString(MainOptions.DefCurr.Name & "/" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount"), font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.91)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.8)))
            End If
        End If

    End Sub


    ''' <summary>
    ''' Draws the category totals of Table_CategSum (column 0 name, column 1 amount) as a flat pie,
    ''' a tilted 3D pie, or 2D or 3D columns, followed by a color legend on the right. Colors come
    ''' from Color_Column_Overview in row order and wrap after its last entry. Each drawing pass
    ''' advances the color index once per row, so a category's slice or column shares the color of
    ''' its legend box. If an amount is -1 or less, only the heading and a red error message appear.
    ''' </summary>
    Public Sub PrintChart_Overview(ByRef Graphic As Drawing.Graphics, ByRef Rect_Frame As Drawing.Rectangle, ByVal Is_ColumnChart As Boolean, ByVal Is_3D As Boolean, ByVal Table_CategSum As DataTable)

        'Set up values for the pie segments
        Dim SumY As Single = 0 : Dim TabPos As Single = 0 : Dim DashWidthPos As Single = 0 : Dim DashWidth As Single = 0
        ' Filled with the translated text only when an amount is -1 or less.
        Dim ErrorMessage As String = ""
        ' Red, green and blue of the shaded side wall. Change_HSV_To_RGB fills them, and they are
        ' then turned into a hex color.
        Dim BrushColor() As Integer = {0, 0, 0}
        ' Built as "#" plus three two-digit hex pairs, for ColorTranslator.FromHtml.
        Dim FillColor As String = ""
        ' Start angle of the current slice on the undistorted circle, in degrees. Each slice adds
        ' its share of 360.
        Dim degree As Single = 0
        ' Components from Change_RGB_To_HSV; only the third one is changed, to shade the wall.
        Dim hsv_h, hsv_s, hsv_v As Single

        'Define the graphic print constants for the column chart
        Dim YAxisLegendWidth As Single = 0
        ' Passed to the scale call and then used as the divisor for column heights: a column is
        ' amount / YInterValue × 0.7 of the frame height.
        Dim YInterValue As Single = 0
        ' Largest category amount. It serves as the scale maximum and as the guard that skips
        ' drawing when no amount is positive.
        Dim MaxY As Single = 0
        ' Used here as the index into Color_Column_Overview, not as a tick counter. It wraps to 0
        ' after the palette's last entry.
        Dim YTickCount As Integer = 0
        ' Column width for the column variant: columns are ColWidth wide, with half-width gaps
        ' between them.
        Dim ColWidth As Single = 0
        Dim TextPosX As Single = 0
        Dim ColRefWidth As Single = 0.3 ' Reference width for a 3D column
        ' Top of the current column, later reused as the y of the current legend row.
        Dim newYCoordinate As Single
        ' End angle of the current slice on the undistorted circle: degree + amount / SumY × 360.
        Dim test As Single = 0

        ' Define graphic tools
        Dim brush_text As New Drawing.SolidBrush(Drawing.Color.Black)
        Dim font_standard As New Drawing.Font("Arial", 10)
        Dim font_standard_small As New Drawing.Font("Arial", 8)
        ' Starts in the fuel bar color, but is set from the palette before each slice, column or
        ' legend box, and to white for the legend masks.
        Dim brush_column As New Drawing.SolidBrush(MainOptions.Color_Column_FuelConsumption)
        ' Black outline pen for the axes, slices, walls, columns and legend boxes.
        Dim pen_invisible As New Drawing.Pen(Drawing.Color.Black, 0.1)

        'Draw the heading of the overview chart
        Select Case MainOptions.Language
            Case "Deutsch"
                ' The heading carries the currency name; non-English settings get the German
                ' heading.
                Graphic.DrawString("Übersicht aller Ausgaben [" & MainOptions.DefCurr.Name & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.008)))
            Case "English"
                Graphic.DrawString("Overview of all costs [" & MainOptions.DefCurr.Name & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.008)))
            Case Else
                Graphic.DrawString("Übersicht aller Ausgaben [" & MainOptions.DefCurr.Name & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.008)))
        End Select

        ' Determine the sum and the maximum value of all categories
        If Not IsNothing(Table_CategSum) Then
            ' An empty or missing table draws only the heading.
            If Table_CategSum.Rows.Count > 0 Then
                For i = 0 To Table_CategSum.Rows.Count - 1 Step 1
                    ' An amount of -1 or less stops the scan and sets SumY to -1. The message
                    ' below ties this to an unknown currency, and neither a chart nor a legend is
                    ' drawn.
                    If Table_CategSum.Rows(i).Item(1) > -1 Then
                        ' SumY is the divisor for every slice angle and every legend percentage.
                        SumY = SumY + Table_CategSum.Rows(i).Item(1)
                        If MaxY < Table_CategSum.Rows(i).Item(1) Then MaxY = Table_CategSum.Rows(i).Item(1)
                    Else
                        SumY = -1
                        Exit For
                    End If
                Next

                ' Draw the chart in case no entry has an unknown currency
                If SumY > -1 Then

                    ' Draw the pie chart
                    If Not Is_ColumnChart Then
                        ' Is_3D chooses between the flat pie and the tilted 3D pie.
                        If Not Is_3D Then

                            'Draw a simple pie chart
                            If MaxY > 0 Then
                                ' Colors start at the palette's first entry.
                                YTickCount = 0
                                For i = 0 To Table_CategSum.Rows.Count - 1 Step 1
                                    brush_column.Color = MainOptions.Color_Column_Overview(YTickCount)
                                    ' Amounts of 300, 100 and 100 give sweeps of 216, 72 and 72
                                    ' degrees, ending at 216, 288 and 360.
                                    test = degree + (Table_CategSum.Rows(i).Item(1) / SumY) * 360
                                    ' The bounding box is a square 0.6 of the frame height on each
                                    ' side, so the pie stays round whatever the frame's width.
                                    ' GDI+ measures angles clockwise from three o'clock on screen.
                                    Graphic.FillPie(brush_column, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.2)), CSng(Rect_Frame.Height * 0.6), CSng(Rect_Frame.Height * 0.6), degree, test - degree)
                                    Graphic.DrawPie(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.2)), CSng(Rect_Frame.Height * 0.6), CSng(Rect_Frame.Height * 0.6), degree, test - degree)
                                    ' The next slice starts where this one ended.
                                    degree = test

                                    'increment the color index
                                    If YTickCount >= UBound(MainOptions.Color_Column_Overview) Then
                                        ' UBound is the last valid index, so the index wraps only
                                        ' after every palette entry has been used once.
                                        YTickCount = 0
                                    Else
                                        YTickCount = YTickCount + 1
                                    End If
                                Next
                            End If
                        Else

                            'Draw a 3D pie chart
                            If MaxY > 0 Then
                                YTickCount = 0
                                ' Horizontal semi-axis of the tilted pie: half of 0.7 of the frame
                                ' height. The vertical semi-axis is that times 0.2588, so a
                                ' 1000-high frame gives 350 and about 90.6.
                                DashWidthPos = CSng(Rect_Frame.Height * 0.7) / 2
                                DashWidth = CSng(DashWidthPos * 0.2588)

                                'Draw the lower ellipse of the 3D pie chart
                                Graphic.DrawEllipse(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45), CSng(DashWidthPos * 2), CSng(DashWidth * 2))

                                'Determine the angles of the pie segments on the ellipse
                                Dim newX, newY As Single 'x and y coordinate on the ellipse
                                ' End angle of the current slice measured on the ellipse. TabPos
                                ' holds the start angle, carried over from the previous slice.
                                Dim TabPos2 As Single = 0
                                For i = 0 To Table_CategSum.Rows.Count - 1 Step 1
                                    brush_column.Color = MainOptions.Color_Column_Overview(YTickCount)
                                    ' Each slice's share is first computed on a circle and
                                    ' converted to the ellipse below.
                                    test = degree + (Table_CategSum.Rows(i).Item(1) / SumY) * 360

                                    'Calculate the angle of the pie chart section using the ellipse angle formula
                                    If i = Table_CategSum.Rows.Count - 1 Then
                                        ' The last slice is forced to end at 360, so the ring
                                        ' closes exactly whatever rounding the shares have
                                        ' accumulated.
                                        TabPos2 = 360
                                    Else
                                        ' Point on the ellipse at circle angle test: cosine times
                                        ' the horizontal semi-axis, sine times the vertical one.
                                        ' GDI+ arcs on an ellipse take the true direction from the
                                        ' center, so the direction of this point is what the arc
                                        ' needs. Squashing a circle keeps area shares, so each
                                        ' slice's area stays proportional to its amount.
                                        newX = DashWidthPos * Math.Cos(test * Math.PI / 180)
                                        newY = DashWidth * Math.Sin(test * Math.PI / 180)
                                        ' First quadrant: the direction is atan(y / x). A circle
                                        ' angle of 45° with semi-axes 350 and 90.6 gives the point
                                        ' (247.5, 64.1) and an ellipse angle of about 14.5°.
                                        If newX >= 0 And newY >= 0 Then
                                            TabPos2 = CSng(Math.Atan(newY / newX) * 180 / Math.PI)
                                        ElseIf newX < 0 And newY >= 0 Then
                                            If newY > 0 Then
                                                ' Second quadrant: 90 plus the angle measured from
                                                ' the downward vertical.
                                                TabPos2 = CSng(90 + (Math.Atan(Math.Abs(newX) / newY) * 180 / Math.PI))
                                            Else
                                                ' A newY of exactly 0 with a negative newX is the
                                                ' left end of the ellipse, 180°.
                                                TabPos2 = 180
                                            End If
                                        ElseIf newX < 0 And newY < 0 Then
                                            ' Third quadrant: 180 plus the angle measured from the
                                            ' leftward axis.
                                            TabPos2 = CSng(180 + (Math.Atan(Math.Abs(newY) / Math.Abs(newX))) * 180 / Math.PI)
                                        ElseIf newX >= 0 And newY < 0 Then
                                            ' Fourth quadrant: 270 plus the angle measured from
                                            ' the upward axis, so results stay between 0 and 360.
                                            TabPos2 = CSng(270 + (Math.Atan(newX / Math.Abs(newY))) * 180 / Math.PI)
                                        End If

                                    End If

                                    ' Path of the side face
                                    Dim path As New System.Drawing.Drawing2D.GraphicsPath()
                                    ' r2 bounds the top face: the same ellipse the slices use,
                                    ' placed 0.35 of the height from the top. r1 below it is 0.1
                                    ' of the height lower, which sets the pie's thickness.
                                    Dim r2 As New Rectangle(CInt(CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07))), CInt(CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.35))), CInt(CSng(Rect_Frame.Height * 0.7)), CInt(CSng(Rect_Frame.Height * 0.7) * 0.2588))

                                    ' Bounds of the lower ellipse
                                    Dim r1 As New Rectangle(CInt(CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07))), CInt(CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45))), CInt(CSng(Rect_Frame.Height * 0.7)), CInt(CSng(Rect_Frame.Height * 0.7) * 0.2588))

                                    'Specify if the pie segment is in the visible front area
                                    If degree < 180 And test <= 180 Then
                                        ' Slices lying wholly between 0 and 180 degrees are in the
                                        ' lower, front half on screen. The wall runs along the top
                                        ' ellipse from start to end, then back along the bottom
                                        ' ellipse, forming a closed band.
                                        path.StartFigure()
                                        path.AddArc(r2, TabPos, TabPos2 - TabPos)
                                        path.AddArc(r1, TabPos2, TabPos - TabPos2)
                                    ElseIf degree < 180 And test > 180 Then
                                        ' A slice that crosses 180 shows wall only up to 180, the
                                        ' left end of the ellipse; the part beyond lies behind the
                                        ' top face.
                                        path.StartFigure()
                                        path.AddArc(r2, TabPos, 180 - TabPos)
                                        path.AddArc(r1, 180, TabPos - 180)
                                    End If
                                    ' For rear slices the path stays empty and is not filled
                                    ' below.
                                    path.CloseFigure()

                                    'Darken the color for the side face
                                    Change_RGB_To_HSV(CInt(brush_column.Color.R), CInt(brush_column.Color.G), CInt(brush_column.Color.B), hsv_h, hsv_s, hsv_v)
                                    ' The third component is cut by a quarter, giving the wall a
                                    ' darker shade of the slice color.
                                    hsv_v = hsv_v - (0.25 * hsv_v)
                                    Change_HSV_To_RGB(hsv_h, hsv_s, hsv_v, BrushColor(0), BrushColor(1), BrushColor(2))
                                    ' Each component is written as two hex digits, and values
                                    ' below 16 get a leading zero in either branch. For example,
                                    ' 200, 100, 10 becomes #C8640A.
                                    FillColor = "#"
                                    For j = 0 To 2
                                        If IsNumeric(Hex(BrushColor(j))) Then
                                            FillColor = FillColor & Format(Hex(BrushColor(j)), "00")
                                        Else
                                            FillColor = FillColor & Hex(BrushColor(j)).PadLeft(2, "0"c)
                                        End If
                                    Next
                                    ' Brush for this slice's wall.
                                    Dim Brush_halfEllipse As New Drawing.SolidBrush(ColorTranslator.FromHtml(FillColor))

                                    ' fill the side face
                                    If degree < 180 And test <= 180 Then
                                        ' Walls are filled before the slice top, so the top face
                                        ' covers the wall's upper arc edge.
                                        Graphic.FillPath(Brush_halfEllipse, path)
                                    ElseIf degree < 180 And test > 180 Then
                                        Graphic.FillPath(Brush_halfEllipse, path)
                                    End If

                                    'Draw the pie chart sections
                                    Graphic.FillPie(brush_column, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.35)), CSng(Rect_Frame.Height * 0.7), CSng(Rect_Frame.Height * 0.7 * 0.2588), TabPos, TabPos2 - TabPos)
                                    ' Top face of the slice on the upper ellipse, drawn with
                                    ' ellipse angles so its edges meet the walls.
                                    Graphic.DrawPie(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.35)), CSng(Rect_Frame.Height * 0.7), CSng(Rect_Frame.Height * 0.7 * 0.2588), TabPos, TabPos2 - TabPos)
                                    ' Both the circle angle and the ellipse angle carry over as
                                    ' the next slice's start.
                                    degree = test : TabPos = TabPos2

                                    'Increment the color index
                                    If YTickCount >= UBound(MainOptions.Color_Column_Overview) Then
                                        YTickCount = 0
                                    Else
                                        YTickCount = YTickCount + 1
                                    End If
                                Next

                                'Draw the side edges and the visible segment lines of the 3D pie chart
                                test = 0 : degree = 0
                                ' After all slices, vertical edges are drawn at the ellipse's left
                                ' and right ends, from the middle height of the top ellipse to
                                ' that of the bottom one, 0.1 of the frame height apart.
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.35 + (Rect_Frame.Height * 0.7 * 0.2588) / 2), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 + (Rect_Frame.Height * 0.7 * 0.2588) / 2))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + Rect_Frame.Height * 0.7), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.35 + (Rect_Frame.Height * 0.7 * 0.2588) / 2), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + Rect_Frame.Height * 0.7), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 + (Rect_Frame.Height * 0.7 * 0.2588) / 2))

                                ' A second pass re-walks the same circle angles to draw a vertical
                                ' seam under each slice boundary in the front half.
                                For i = 0 To Table_CategSum.Rows.Count - 1 Step 1
                                    test = degree + (Table_CategSum.Rows(i).Item(1) / SumY) * 360
                                    If degree < 180 And test <= 180 Then
                                        ' The point is the center plus the semi-axes times the
                                        ' cosine and sine of the circle angle. That is the same
                                        ' point the ellipse angle was derived from, so the seam
                                        ' meets the slice edge.
                                        Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + Rect_Frame.Height * 0.7 / 2 + (Rect_Frame.Height * 0.7 / 2) * Math.Cos(test * Math.PI / 180)), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.35 + (Rect_Frame.Height * 0.7 * 0.2588) / 2 + (Rect_Frame.Height * 0.7 * 0.2588) / 2 * Math.Sin(test * Math.PI / 180)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + Rect_Frame.Height * 0.7 / 2 + (Rect_Frame.Height * 0.7 / 2) * Math.Cos(test * Math.PI / 180)), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 + (Rect_Frame.Height * 0.7 * 0.2588) / 2 + (Rect_Frame.Height * 0.7 * 0.2588) / 2 * Math.Sin(test * Math.PI / 180)))
                                    End If
                                    degree = test
                                Next
                            End If
                        End If
                    Else
                        ' Determine the bounding width of the chart frame for the column part 
                        ' and the scales thereof (from 0 up to MaxVolume)
                        If MainOptions.Check_ShowValues_Overview Then
                            ' Plot width: up to 0.65 of the frame width when values are shown,
                            ' because the wider legend starts there; up to 0.75 otherwise.
                            YAxisLegendWidth = CSng(Rect_Frame.Width * (0.65 - 0.07))
                        Else
                            YAxisLegendWidth = CSng(Rect_Frame.Width * (0.75 - 0.07))
                        End If
                        ' Axes: the baseline is at 0.9 of the height, and the y axis rises to 0.2.
                        Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)), CSng((Rect_Frame.Left + (Rect_Frame.Width * 0.07)) + YAxisLegendWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)))
                        Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.2)))
                        ' n columns plus n + 1 half-width gaps take 1.5n + 0.5 column widths. With
                        ' 0.58 × 1000 = 580 and four categories, ColWidth is 580 / 6.5 ≈ 89.2.
                        ColWidth = CSng(YAxisLegendWidth / ((1.5 * Table_CategSum.Rows.Count) + 0.5))
                        ' Reused as the front width of 3D columns, 0.75 of ColWidth, leaving room
                        ' for the depth.
                        YAxisLegendWidth = CSng(ColWidth * 0.75)
                        ' The scale spans 0.9 to 0.2 of the height, so a column whose amount
                        ' equals YInterValue is 0.7 of the height tall.
                        Zeichne_YSkalaDiagramm(Graphic, YInterValue, MaxY, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.2)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), pen_invisible, font_standard_small, brush_text, CSng(Rect_Frame.Width * 0.005))
                        YTickCount = 0
                        ' The first column starts after a half-width gap.
                        TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)) + ColWidth / 2
                        ' With no positive amount, only the axes and the scale are drawn.
                        If MaxY > 0 Then

                            'Draw the columns employing all bounding scales
                            For i = 0 To Table_CategSum.Rows.Count - 1 Step 1
                                brush_column.Color = MainOptions.Color_Column_Overview(YTickCount)
                                If Not Is_3D Then
                                    ' An amount of 250 with YInterValue 500 on a 1000-high frame
                                    ' gives a height of 350, so the top lies 900 − 350 = 550 below
                                    ' the frame top.
                                    newYCoordinate = CSng(CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)) - Table_CategSum.Rows(i).Item(1) / YInterValue * Rect_Frame.Height * 0.7)
                                    Graphic.FillRectangle(brush_column, TextPosX, newYCoordinate, ColWidth, CSng(Table_CategSum.Rows(i).Item(1) / YInterValue * Rect_Frame.Height * 0.7))
                                    Graphic.DrawRectangle(pen_invisible, TextPosX, newYCoordinate, ColWidth, CSng(Table_CategSum.Rows(i).Item(1) / YInterValue * Rect_Frame.Height * 0.7))
                                Else
                                    ' 3D columns stand 0.02 of the height above the baseline.
                                    newYCoordinate = CSng(CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.88)) - Table_CategSum.Rows(i).Item(1) / YInterValue * Rect_Frame.Height * 0.7)
                                    Draw_3DColumn(Graphic, TextPosX, newYCoordinate, CSng(Table_CategSum.Rows(i).Item(1) / YInterValue * Rect_Frame.Height * 0.7), YAxisLegendWidth, ColRefWidth, brush_column, pen_invisible)
                                End If
                                ' Each category takes a column plus a half-column gap.
                                TextPosX = CSng(TextPosX + (1.5 * ColWidth))
                                'Increment the data color index
                                If YTickCount >= UBound(MainOptions.Color_Column_Overview) Then
                                    YTickCount = 0
                                Else
                                    YTickCount = YTickCount + 1
                                End If
                            Next
                        End If
                    End If

                    ' Draw the legend
                    YTickCount = 0
                    ' Legend rows start at 0.18 of the height and are 0.05 apart.
                    newYCoordinate = CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.18))

                    'Draw the colored boxes of the legend
                    For i = 0 To Table_CategSum.Rows.Count - 1 Step 1
                        ' Only categories with a positive amount get a legend row. The color index
                        ' still advances for the others, so legend colors match their slices or
                        ' columns.
                        If Table_CategSum.Rows(i).Item(1) > 0.0 Then
                            ' A row whose top has reached 0.9 of the height is replaced by a
                            ' continuation line, and the legend stops.
                            If newYCoordinate < CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)) Then
                                brush_column.Color = MainOptions.Color_Column_Overview(YTickCount)
                                If MainOptions.Check_ShowValues_Overview Then
                                    ' With values shown, the legend starts at 0.65 of the width: a
                                    ' color box 0.05 wide, with the name 0.055 to the right of the
                                    ' box's left edge.
                                    TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.65))
                                    Graphic.FillRectangle(brush_column, TextPosX, newYCoordinate, CSng(Rect_Frame.Width * 0.05), CSng(Rect_Frame.Height * 0.035))
                                    Graphic.DrawRectangle(pen_invisible, TextPosX, newYCoordinate, CSng(Rect_Frame.Width * 0.05), CSng(Rect_Frame.Height * 0.035))

                                    'Draw the category name
                                    Select Case MainOptions.Language
                                        Case "Deutsch"
                                            ' Category names come from column 0 unchanged, in
                                            ' every language.
                                            Graphic.DrawString(CStr(Table_CategSum.Rows(i).Item(0)), font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.055), newYCoordinate)
                                        Case "English"
                                            Graphic.DrawString(CStr(Table_CategSum.Rows(i).Item(0)), font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.055), newYCoordinate)
                                        Case Else
                                            Graphic.DrawString(CStr(Table_CategSum.Rows(i).Item(0)), font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.055), newYCoordinate)
                                    End Select
                                    ' A white box starting 0.15 of the width past the box start
                                    ' covers any part of a long name that would run under the
                                    ' amount.
                                    brush_column.Color = Drawing.Color.White
                                    Graphic.FillRectangle(brush_column, TextPosX + CSng(Rect_Frame.Width * 0.15), newYCoordinate, CSng(Rect_Frame.Width * 0.15), CSng(Rect_Frame.Height * 0.035))
                                    ' The amount is right-aligned at 0.22 and the currency name
                                    ' starts at 0.225. The share in brackets follows directly
                                    ' after the currency.
                                    Graphic.DrawString(Format(Table_CategSum.Rows(i).Item(1), "0.00"), font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.22) - Graphic.MeasureString(Format(Table_CategSum.Rows(i).Item(1), "0.00"), font_standard_small).Width, newYCoordinate)
                                    Graphic.DrawString(MainOptions.DefCurr.Name, font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.225), newYCoordinate)
                                    ' Share = amount / SumY × 100 with one decimal: 100 of 500
                                    ' prints (20.0 %).
                                    Graphic.DrawString("(" & Format((Table_CategSum.Rows(i).Item(1) / SumY) * 100, "0.0") & " %)", font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.225) + Graphic.MeasureString(MainOptions.DefCurr.Name, font_standard_small).Width, newYCoordinate)
                                Else
                                    ' Without values, the legend moves to 0.75 of the width and
                                    ' shows only the share.
                                    TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.75))
                                    Graphic.FillRectangle(brush_column, TextPosX, newYCoordinate, CSng(Rect_Frame.Width * 0.05), CSng(Rect_Frame.Height * 0.035))
                                    Graphic.DrawRectangle(pen_invisible, TextPosX, newYCoordinate, CSng(Rect_Frame.Width * 0.05), CSng(Rect_Frame.Height * 0.035))

                                    'Draw the category name
                                    Select Case MainOptions.Language
                                        Case "Deutsch"
                                            Graphic.DrawString(CStr(Table_CategSum.Rows(i).Item(0)), font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.055), newYCoordinate)
                                        Case "English"
                                            Graphic.DrawString(CStr(Table_CategSum.Rows(i).Item(0)), font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.055), newYCoordinate)
                                        Case Else
                                            Graphic.DrawString(CStr(Table_CategSum.Rows(i).Item(0)), font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.055), newYCoordinate)
                                    End Select
                                    brush_column.Color = Drawing.Color.White
                                    ' White mask 0.06 wide, at 0.18 past the box start, under the
                                    ' share text.
                                    Graphic.FillRectangle(brush_column, TextPosX + CSng(Rect_Frame.Width * 0.18), newYCoordinate, CSng(Rect_Frame.Width * 0.06), CSng(Rect_Frame.Height * 0.035))
                                    Graphic.DrawString(Format((Table_CategSum.Rows(i).Item(1) / SumY) * 100, "0.0") & " %", font_standard_small, brush_text, TextPosX + CSng(Rect_Frame.Width * 0.18), newYCoordinate)
                                End If
                            Else
                                Select Case MainOptions.Language
                                    Case "Deutsch"
                                        ' The continuation text starts at the x of the last legend
                                        ' row drawn.
                                        Graphic.DrawString("...und weitere...", font_standard_small, brush_text, TextPosX, newYCoordinate)
                                    Case "English"
                                        Graphic.DrawString("...and more...", font_standard_small, brush_text, TextPosX, newYCoordinate)
                                    Case Else
                                        Graphic.DrawString("...und weitere...", font_standard_small, brush_text, TextPosX, newYCoordinate)
                                End Select
                                Exit For
                            End If
                            ' Only rows actually drawn move the legend position down.
                            newYCoordinate += CSng(Rect_Frame.Height * 0.05)
                        End If
                        'Increment the data color index
                        If YTickCount >= UBound(MainOptions.Color_Column_Overview) Then
                            ' Same wrap rule as the drawing passes, advanced for every row,
                            ' including skipped ones.
                            YTickCount = 0
                        Else
                            YTickCount = YTickCount + 1
                        End If
                    Next
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            ' Two-line message separated by a line feed, drawn in red where the
                            ' chart would start.
                            ErrorMessage = "Fehler: Anzeige nicht mӧglich wegen Wӓhrungsfehler." & vbLf & "Mindestens ein Eintrag ist in unbekannter Wӓhrung."
                        Case "English"
                            ErrorMessage = "Error: Chart cannot be shown due to currerncy error." & vbLf & "At least one entry contains an unknown currency."
                        Case Else
                            ErrorMessage = "Fehler: Anzeige nicht mӧglich wegen Wӓhrungsfehler." & vbLf & "Mindestens ein Eintrag ist in unbekannter Wӓhrung."
                    End Select
                    ' Only this message is red; the rest of the chart's text is black.
                    brush_text.Color = Drawing.Color.Red
                    Graphic.DrawString(ErrorMessage, font_standard_small, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.2)))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws one bar per row from column 7, dated by column 0, between 0.3 and 0.9 of the height
    ''' and across 0.07–0.95 of the width. When values are shown, it also brackets consecutive rows
    ''' of the same month above the bars. Each bracket is labeled with the difference of column 1
    ''' between the month's last row and its starting value. The 3D and show-values switches are the
    ''' ones the fuel chart uses.
    ''' </summary>
    Public Sub PrintChart_Mileage(ByRef Graphic As Drawing.Graphics, ByRef Rect_Frame As Drawing.Rectangle, ByVal Table_Consumption As DataTable, ByVal StartDate As DateTime)

        ' Define the graphic print constants
        Dim YAxisLegendWidth As Single = 0
        ' Divisor for bar heights: a bar is value / YInterValue × 0.6 of the height.
        Dim YInterValue As Single = 0
        Dim MaxY As Single = 0
        Dim ColWidth As Single = 0
        Dim TextPosX As Single = 0
        Dim ColRefWidth As Single = 0.3 ' Reference width for a 3D column
        Dim NewYCoordinate As Single
        ' Month number of the bracket being collected. It is compared by month alone, without the
        ' year.
        Dim CompMonth As Integer

        ' Define graphic tools
        Dim brush_text As New Drawing.SolidBrush(Drawing.Color.Black)
        Dim font_standard As New Drawing.Font("Arial", 10)
        Dim font_standard_small As New Drawing.Font("Arial", 8)
        Dim brush_column As New Drawing.SolidBrush(MainOptions.Color_Column_Mileage)
        Dim pen_invisible As New Drawing.Pen(Drawing.Color.Black, 0.1)

        'Draw the y-axis heading
        Select Case MainOptions.Language
            Case "Deutsch"
                Graphic.DrawString("Wegstrecke [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.008))
            Case "English"
                Graphic.DrawString("Mileage [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.008))
            Case Else
                Graphic.DrawString("Wegstrecke [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.008))
        End Select

        ' Draw the bounding axes of the chart
        Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.9), CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.3))
        Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + Rect_Frame.Width * 0.07), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.9), CSng(Rect_Frame.Left + Rect_Frame.Width * 0.95), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.9))

        ' Draw the chart content
        If Not IsNothing(Table_Consumption) Then

            ' If the consumption table contains values then...
            If Table_Consumption.Rows.Count > 0 Then

                ' First determine the column width for all chart columns
                If Table_Consumption.Rows.Count <= 10 Then
                    ' Up to ten rows, the 0.88 of the frame width is split into 21 units as if ten
                    ' rows were present; a 1000-wide frame gives about 41.9 per unit.
                    ColWidth = CSng(Rect_Frame.Width * (0.95 - 0.07)) / 21
                Else
                    ' More rows give 2n + 1 units: 30 rows on a 1000-wide frame give 880 / 61 ≈
                    ' 14.4.
                    ColWidth = CSng(Rect_Frame.Width * (0.95 - 0.07)) / (2 * Table_Consumption.Rows.Count + 1)
                End If
                ' Front width of 3D bars, leaving a quarter of the slot for depth.
                YAxisLegendWidth = CSng(ColWidth * 0.75)

                ' Get the maximum value for the diagram
                For i = 0 To Table_Consumption.Rows.Count - 1 Step 1
                    ' The comparison converts column 7 to Single; MaxY starts at 0, so only
                    ' positive values raise it.
                    If MaxY < CType(Table_Consumption.Rows(i).Item(7), Single) Then MaxY = Table_Consumption.Rows(i).Item(7)
                Next

                ' Determine the bounding width of the chart frame for the column part 
                ' and the scales thereof (from 0 up to MaxVolume)
                Zeichne_YSkalaDiagramm(Graphic, YInterValue, MaxY, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.3)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), pen_invisible, font_standard_small, brush_text, CSng(Rect_Frame.Width * 0.005))

                ' Draw all chart columns
                TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)) + ColWidth
                CompMonth = StartDate.Month
                ' Bracket state: the first and last column 1 values of the current month, and
                ' StartPos, the row that opened the bracket.
                Dim CounterMonthFirst, CounterMonthLast, StartPos As Integer
                CounterMonthLast = 0 : CounterMonthFirst = 0 : StartPos = 0
                ' The bar and date-label code handles every row. The bracket logic at the end of
                ' each pass closes a bracket when the month changes.
                For i = 0 To Table_Consumption.Rows.Count - 1 Step 1

                    ' Draw the columns employing all bounding scales
                    If Table_Consumption.Rows(i).Item(7) > 0 Then

                        ' Decide whether to draw a 2D or 3D bar
                        If Not MainOptions.Check_Chart_3D_Fuel Then
                            ' A value of 120 with YInterValue 200 on a 1000-high frame is 0.6 ×
                            ' 1000 × 0.6 = 360 tall, so its top lies at 900 − 360 = 540.
                            NewYCoordinate = CSng(CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)) - Table_Consumption.Rows(i).Item(7) / YInterValue * Rect_Frame.Height * 0.6)
                            Graphic.FillRectangle(brush_column, TextPosX, NewYCoordinate, ColWidth, CSng(Table_Consumption.Rows(i).Item(7) / YInterValue * Rect_Frame.Height * 0.6))
                            Graphic.DrawRectangle(pen_invisible, TextPosX, NewYCoordinate, ColWidth, CSng(Table_Consumption.Rows(i).Item(7) / YInterValue * Rect_Frame.Height * 0.6))

                            ' Draw the values in the center of the columns
                            If MainOptions.Check_ShowValues_Fuel Then
                                ' The raw column 7 value is printed through CStr, without
                                ' formatting, centered over the bar and 1.1 lines above it. No fit
                                ' test applies here.
                                If Table_Consumption.Rows(i).Item(7) > 0 Then Graphic.DrawString(CStr(Table_Consumption.Rows(i).Item(7)), font_standard_small, brush_text, CSng((TextPosX + (ColWidth / 2)) - (Graphic.MeasureString(CStr(Table_Consumption.Rows(i).Item(7)), font_standard_small)).Width / 2), CSng(NewYCoordinate - (Graphic.MeasureString(CStr(Table_Consumption.Rows(i).Item(7)), font_standard_small)).Height * 1.1))
                            End If
                        Else
                            ' 3D bars sit at 0.89 of the height instead of 0.9.
                            NewYCoordinate = CSng(CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.89)) - Table_Consumption.Rows(i).Item(7) / YInterValue * Rect_Frame.Height * 0.6)
                            Draw_3DColumn(Graphic, TextPosX, NewYCoordinate, CSng(Table_Consumption.Rows(i).Item(7) / YInterValue * Rect_Frame.Height * 0.6), YAxisLegendWidth, ColRefWidth, brush_column, pen_invisible)

                            ' Draw the values in the center of the columns
                            If MainOptions.Check_ShowValues_Fuel Then
                                ' Raised 1.2 lines to clear the top face.
                                If Table_Consumption.Rows(i).Item(7) > 0 Then Graphic.DrawString(CStr(Table_Consumption.Rows(i).Item(7)), font_standard_small, brush_text, CSng((TextPosX + (ColWidth / 2)) - (Graphic.MeasureString(CStr(Table_Consumption.Rows(i).Item(7)), font_standard_small)).Width / 2), CSng(NewYCoordinate - (Graphic.MeasureString(CStr(Table_Consumption.Rows(i).Item(7)), font_standard_small)).Height * 1.2))
                            End If
                        End If
                    End If
                    brush_text.Color = Drawing.Color.Black

                    ' Draw the time values
                    If Graphic.MeasureString("00.00", font_standard_small).Width <= 2 * ColWidth Then
                        ' The date label is centered under the bar's middle at 0.91 of the height.
                        ' Day and month are shown if the sample fits two column widths, the month
                        ' alone if two digits fit.
                        Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(0), "dd.MM"), font_standard_small, brush_text, CSng((TextPosX + 0.5 * ColWidth) - (Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(0), "dd.MM"), font_standard_small)).Width / 2), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.91)))
                    ElseIf Graphic.MeasureString("00", font_standard_small).Width <= 2 * ColWidth Then
                        Graphic.DrawString(Format(Table_Consumption.Rows(i).Item(0), "MM"), font_standard_small, brush_text, CSng((TextPosX + 0.5 * ColWidth) - (Graphic.MeasureString(Format(Table_Consumption.Rows(i).Item(0), "MM"), font_standard_small)).Width / 2), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.91)))
                    End If
                    ' TextPosX moves on before the bracket code, which positions by row index
                    ' rather than by TextPosX.
                    TextPosX += 2 * ColWidth

                    ' Draw the numeric text between the limiters if existing
                    If MainOptions.Check_ShowValues_Fuel Then
                        ' Example with column 1 values: Jan 10 (1000), Jan 25 (1400), Feb 8
                        ' (1900), Feb 20 (2300). Row 0 opens January with first = last = 1000, and
                        ' row 1 sets last to 1400. Row 2 closes rows 0–1 labeled 400 and opens
                        ' February with first 1400 and last 1900. Row 3, the last row, sets last
                        ' to 2300 and closes rows 2–3 labeled 900.
                        If i = 0 Then
                            ' If this is the first entry then...
                            CompMonth = CType(Table_Consumption.Rows(i).Item(0), Date).Month
                            ' The first row opens the first bracket. With a single row this is the
                            ' only branch taken, and no bracket is drawn.
                            CounterMonthFirst = CInt(Table_Consumption.Rows(i).Item(1))
                            CounterMonthLast = CInt(Table_Consumption.Rows(i).Item(1))

                        ElseIf i = Table_Consumption.Rows.Count - 1 Then
                            ' If this is the last entry then...
                            If CType(Table_Consumption.Rows(i).Item(0), Date).Month = CompMonth Then
                                ' If the month is identical to the current month value then...
                                CounterMonthLast = CInt(Table_Consumption.Rows(i).Item(1))
                                ' Last row in the same month: the bracket runs from the gap before
                                ' row StartPos to the gap after row i, covering every row of the
                                ' month. Slot edge k lies at axis + k × 2 ColWidth + 0.5 ColWidth,
                                ' the middle of the gap before bar k.
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                ' The label needs both values positive and rising; otherwise the
                                ' bracket is drawn without text.
                                If CounterMonthLast > 0 And CounterMonthFirst > 0 And CounterMonthLast > CounterMonthFirst Then
                                    Dim XColumnDistance As Single = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth) - CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth)
                                    ' The text is drawn only if it is narrower than the bracket.
                                    If XColumnDistance > Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width Then
                                        ' Centered between the two bracket ends at 0.19 of the
                                        ' height, above the bracket line at 0.24 and its end ticks
                                        ' reaching down to 0.27.
                                        Graphic.DrawString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small, brush_text, (CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth) + CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth)) / 2 - Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width / 2, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.19)))
                                    End If
                                End If
                            Else
                                ' If the month is not identical to the current month value then...
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)))
                                ' Last row in a new month: the previous month's bracket is closed
                                ' first, ending at the gap before row i.
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                If CounterMonthLast > 0 And CounterMonthFirst > 0 And CounterMonthLast > CounterMonthFirst Then
                                    Dim XColumnDistance As Single = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth) - CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth)
                                    If XColumnDistance > Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width Then
                                        Graphic.DrawString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small, brush_text, (CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth) + CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth)) / 2 - Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width / 2, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.19)))
                                    End If
                                End If
                                ' The new month counts from the previous month's last value, so
                                ' its label spans from that value to this month's last.
                                CounterMonthFirst = CounterMonthLast
                                CounterMonthLast = CInt(Table_Consumption.Rows(i).Item(1))
                                CompMonth = CType(Table_Consumption.Rows(i).Item(0), Date).Month
                                StartPos = i
                                ' The last row then gets its own one-row bracket, which is closed
                                ' immediately.
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                If CounterMonthLast > 0 And CounterMonthFirst > 0 And CounterMonthLast > CounterMonthFirst Then
                                    Dim XColumnDistance As Single = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth) - CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth)
                                    If XColumnDistance > Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width Then
                                        Graphic.DrawString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small, brush_text, (CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth) + CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + (i + 1) * 2 * ColWidth + 0.5 * ColWidth)) / 2 - Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width / 2, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.19)))
                                    End If
                                End If
                            End If
                        Else
                            ' Middle rows in the same month only update the last value.
                            If CType(Table_Consumption.Rows(i).Item(0), Date).Month = CompMonth Then
                                CounterMonthLast = CInt(Table_Consumption.Rows(i).Item(1))
                            Else
                                ' The month has changed: the bracket over rows StartPos to i − 1
                                ' is closed.
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                Graphic.DrawLine(pen_invisible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.24)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.27)))
                                If CounterMonthLast > 0 And CounterMonthFirst > 0 And CounterMonthLast > CounterMonthFirst Then
                                    Dim XColumnDistance As Single = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth) - CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth)
                                    If XColumnDistance > Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width Then
                                        Graphic.DrawString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small, brush_text, (CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + StartPos * 2 * ColWidth + 0.5 * ColWidth) + CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07) + i * 2 * ColWidth + 0.5 * ColWidth)) / 2 - Graphic.MeasureString(CStr(CounterMonthLast - CounterMonthFirst) & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), font_standard_small).Width / 2, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.19)))
                                    End If
                                End If
                                ' The next bracket then opens at row i, starting from the previous
                                ' month's last value.
                                CounterMonthFirst = CounterMonthLast
                                CounterMonthLast = CInt(Table_Consumption.Rows(i).Item(1))
                                CompMonth = CType(Table_Consumption.Rows(i).Item(0), Date).Month
                                StartPos = i
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares the vehicles checked in column 0 of Table_CompVeh, using the shared VehCompData
    ''' array, whose entry i describes row i; column 1 holds the name. The upper chart shows average
    ''' fuel consumption, optionally with min/max whiskers. The lower chart shows total costs,
    ''' either as one column per vehicle or stacked by cost category with a color table on the
    ''' right. The default vehicle's labels are bold.
    ''' </summary>
    Public Sub PrintChart_Comparison(ByRef Graphic As Drawing.Graphics, ByRef Rect_Frame As Drawing.Rectangle, ByVal Table_CompVeh As DataTable)

        ' Define the graphic print constants
        Dim YAxisLegendWidth As Single = 0
        ' Set by the scale call for each chart in turn. It is the divisor for the upper chart's
        ' heights first and for the cost chart's after the second scale call.
        Dim YInterValue As Single = 0
        Dim ColWidth As Single = 0
        Dim ColRefWidth As Single = 0.3 ' Reference width for a 3D column
        ' Scale maximum for the upper chart: the largest FuelConsMax when whiskers are shown, so
        ' they fit; otherwise the largest FuelConsAvg.
        Dim MaxFuelConsY As Single = 0
        ' Largest cost total among the checked vehicles, the cost chart's scale maximum.
        Dim MaxY As Single = 0
        ' Number of checked vehicles. It sets the column width, and nothing is drawn below the
        ' headings and axes when it is 0.
        Dim MaxVehs As Integer = 0
        ' Cleared when any checked vehicle's name is wider than 1.5 column widths; then no names
        ' are drawn at all.
        Dim Is_FitOk As Boolean = True
        Dim Is_TableExtended As Boolean = False
        ' Palette index. It advances for every vehicle, checked or not, so a vehicle keeps its
        ' color regardless of which others are selected.
        Dim YTickCount As Integer = 0
        ' Row index into CompTableColor during the color lookup.
        Dim Counter As Integer
        ' Page y of a bar top, a whisker or a label. In stacked mode it holds the running top of
        ' the stack.
        Dim Height As Single
        Dim NewYCoordinate As Single
        ' Filled by Determine_ColorTableComparison. Its column 1 is matched against category
        ' names, and a category's row number picks its color.
        Dim CompTableColor As New DataTable
        Dim TextPosX As Single
        Dim TextPosY As Single = 0
        ' Sum of a vehicle's costs, or -1 once any cost is -1 or less.
        Dim CostSum As Single = 0

        'Define graphic tools
        Dim brush_text As New Drawing.SolidBrush(Drawing.Color.Black)
        Dim font_standard As New Drawing.Font("Arial", 10)
        Dim font_standard_fat As New Drawing.Font("Arial", 10, Drawing.FontStyle.Bold)
        Dim font_standard_small As New Drawing.Font("Arial", 8)
        Dim font_standard_small_fat As New Drawing.Font("Arial", 8, Drawing.FontStyle.Bold)
        Dim brush_column As New Drawing.SolidBrush(MainOptions.Color_Column_Mileage)
        Dim pen_visible As New Drawing.Pen(Drawing.Color.Black, 0.1)

        ' Draw the y-axis main headings
        Select Case MainOptions.Language
            ' The fuel heading sits at the top and the cost heading at 0.48 of the height; every
            ' setting other than English gets German.
            Case "Deutsch"
                Graphic.DrawString("Kraftstoffverbrauch [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.01)))
                Graphic.DrawString("Gesamtkosten [" & MainOptions.DefCurr.Name & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.48)))
            Case "English"
                Graphic.DrawString("Fuel consumption [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.01)))
                Graphic.DrawString("Overall costs [" & MainOptions.DefCurr.Name & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.48)))
            Case Else
                Graphic.DrawString("Kraftstoffverbrauch [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelConsumption, "FuelConsumption") & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.01)))
                Graphic.DrawString("Gesamtkosten [" & MainOptions.DefCurr.Name & "]", font_standard, brush_text, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.48)))
        End Select

        'Draw the axes of both charts
        If MainOptions.Check_DivideCosts_Comparison Then
            ' Stacked mode ends the x axes at 0.7 of the width, leaving room for the color table.
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.1)))
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.7)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)))
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.58)))
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.7)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)))

        Else
            ' Per-vehicle mode extends the axes to 0.9 of the width.
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.1)))
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)))
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.58)))
            Graphic.DrawLine(pen_visible, CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.9)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)))

        End If

        ' Count the selected vehicles
        If Not IsNothing(VehCompData) And Not IsNothing(Table_CompVeh) Then
            ' Drawing requires VehCompData to have exactly one entry per table row, because both
            ' are indexed by the same i.
            If UBound(VehCompData, 1) = Table_CompVeh.Rows.Count - 1 Then
                If Table_CompVeh.Rows.Count > 0 Then
                    For i = 0 To Table_CompVeh.Rows.Count - 1
                        ' Column 0 is compared with True; only checked vehicles take a column
                        ' slot.
                        If Table_CompVeh.Rows(i).Item(0) = True Then MaxVehs += 1
                    Next
                End If

                ' Determine the column width and the max y values for the fuel consumption and the costs
                If MaxVehs > 0 Then
                    If MainOptions.Check_DivideCosts_Comparison Then
                        If MaxVehs <= 3 Then
                            ' Up to three vehicles, the width is split into 7 units as if three
                            ' were present; a 1000-wide frame gives 630 / 7 = 90.
                            ColWidth = CSng(Rect_Frame.Width * (0.7 - 0.07)) / 7
                        Else
                            ' More vehicles give 2n + 1 units: five vehicles give 630 / 11 ≈ 57.3.
                            ColWidth = CSng(Rect_Frame.Width * (0.7 - 0.07)) / ((2 * MaxVehs) + 1)
                        End If
                    Else
                        If MaxVehs <= 3 Then
                            ' Same rule over 0.83 of the width: 830 / 7 ≈ 118.6 for up to three
                            ' vehicles.
                            ColWidth = CSng(Rect_Frame.Width * (0.9 - 0.07)) / 7
                        Else
                            ColWidth = CSng(Rect_Frame.Width * (0.9 - 0.07)) / ((2 * MaxVehs) + 1)
                        End If
                    End If
                    ' Front width for 3D columns, and the span of the whiskers in 3D mode.
                    YAxisLegendWidth = CSng(ColWidth * 0.75)
                    ' One pass over the checked vehicles collects both scale maxima and the
                    ' name-fit check.
                    For i = 0 To UBound(VehCompData, 1) Step 1
                        If Table_CompVeh.Rows(i).Item(0) = True Then
                            If MainOptions.Check_ShowMinMax_Comparison Then
                                If MaxFuelConsY < VehCompData(i).FuelConsMax Then MaxFuelConsY = VehCompData(i).FuelConsMax
                            Else
                                If MaxFuelConsY < VehCompData(i).FuelConsAvg Then MaxFuelConsY = VehCompData(i).FuelConsAvg
                            End If
                            ' Vehicles without category names add nothing to the cost maximum.
                            If Not IsNothing(VehCompData(i).CategName) Then
                                ' Costs are used only when the names and costs arrays have the
                                ' same bound.
                                If UBound(VehCompData(i).CategName) = UBound(VehCompData(i).Costs) Then
                                    CostSum = 0
                                    For j = 0 To UBound(VehCompData(i).Costs) Step 1
                                        If VehCompData(i).Costs(j) > -1 Then
                                            CostSum += VehCompData(i).Costs(j)
                                        Else
                                            CostSum = -1
                                            Exit For
                                        End If
                                    Next
                                    ' A vehicle whose total is -1 cannot raise MaxY, which starts
                                    ' at 0.
                                    If CostSum > MaxY Then MaxY = CostSum
                                End If
                            End If
                            ' Names are measured in the 10-point font against 1.5 column widths.
                            If (Graphic.MeasureString(CStr(Table_CompVeh.Rows(i).Item(1)), font_standard).Width > ColWidth * 1.5) Then Is_FitOk = False
                        End If
                    Next

                    'Draw the first chart
                    Zeichne_YSkalaDiagramm(Graphic, YInterValue, MaxFuelConsY, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.45)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.1)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), pen_visible, font_standard_small, brush_text, CSng(Rect_Frame.Width * 0.005))
                    ' The first column starts one column width right of the axis.
                    TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)) + ColWidth
                    YTickCount = 0
                    For i = 0 To UBound(VehCompData) Step 1
                        ' The color is set for every vehicle, before the checked test.
                        brush_column.Color = MainOptions.Color_Column_Comparison(YTickCount)
                        If Table_CompVeh.Rows(i).Item(0) = True Then
                            ' A checked vehicle without a positive average keeps its slot but
                            ' draws nothing above the axis.
                            If VehCompData(i).FuelConsAvg > 0 Then
                                If MainOptions.Check_3D_Comparison Then
                                    ' In 3D mode the baseline is 0.44 of the height, the height is
                                    ' average / YInterValue × 0.35 of the frame height, and the
                                    ' front width is YAxisLegendWidth.
                                    Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.44 - VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35)
                                    Draw_3DColumn(Graphic, TextPosX, Height, CSng(VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35), YAxisLegendWidth, ColRefWidth, brush_column, pen_visible)
                                Else
                                    Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 - VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35)
                                    ' In 2D, an average of 6 with YInterValue 10 on a 1000-high
                                    ' frame is 210 tall, so the top lies at 450 − 210 = 240.
                                    Graphic.FillRectangle(brush_column, TextPosX, Height, ColWidth, CSng(VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35))
                                    Graphic.DrawRectangle(pen_visible, TextPosX, Height, ColWidth, CSng(VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35))
                                End If

                                ' Draw max and min values if chosen accordingly
                                If MainOptions.Check_ShowMinMax_Comparison Then

                                    ' Draw the perimeter lines and the connecting line between them
                                    If MainOptions.Check_3D_Comparison Then
                                        ' Whiskers in 3D mode span 0.2 to 0.8 of the front width:
                                        ' a cap at the maximum, a vertical line down to the
                                        ' minimum, and a cap at the minimum.
                                        Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.44 - VehCompData(i).FuelConsMax / YInterValue * Rect_Frame.Height * 0.35)
                                        Graphic.DrawLine(pen_visible, CSng(TextPosX + (YAxisLegendWidth * 0.2)), Height, CSng(TextPosX + (YAxisLegendWidth * 0.8)), Height)
                                        Graphic.DrawLine(pen_visible, CSng(TextPosX + YAxisLegendWidth * 0.5), Height, CSng(TextPosX + YAxisLegendWidth * 0.5), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.44 - VehCompData(i).FuelConsMin / YInterValue * Rect_Frame.Height * 0.35))
                                        Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.44 - VehCompData(i).FuelConsMin / YInterValue * Rect_Frame.Height * 0.35)
                                        Graphic.DrawLine(pen_visible, CSng(TextPosX + (YAxisLegendWidth * 0.2)), Height, CSng(TextPosX + (YAxisLegendWidth * 0.8)), Height)
                                    Else
                                        ' 2D whiskers use the same fractions of ColWidth.
                                        Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 - VehCompData(i).FuelConsMax / YInterValue * Rect_Frame.Height * 0.35)
                                        Graphic.DrawLine(pen_visible, CSng(TextPosX + (ColWidth * 0.2)), Height, CSng(TextPosX + (ColWidth * 0.8)), Height)
                                        Graphic.DrawLine(pen_visible, CSng(TextPosX + ColWidth * 0.5), Height, CSng(TextPosX + ColWidth * 0.5), CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 - VehCompData(i).FuelConsMin / YInterValue * Rect_Frame.Height * 0.35))
                                        Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 - VehCompData(i).FuelConsMin / YInterValue * Rect_Frame.Height * 0.35)
                                        Graphic.DrawLine(pen_visible, CSng(TextPosX + (ColWidth * 0.2)), Height, CSng(TextPosX + (ColWidth * 0.8)), Height)
                                    End If
                                End If

                                ' Draw the values above the columns
                                If MainOptions.Check_ShowValues_Comparison Then
                                    ' The average is drawn only if its 8-point text fits within
                                    ' 1.5 column widths.
                                    If Graphic.MeasureString(Format(VehCompData(i).FuelConsAvg, "0.00"), font_standard_small).Width <= ColWidth * 1.5 Then
                                        ' brush_column turns white for the label background; the
                                        ' next vehicle's pass recolors it at the top of the loop.
                                        brush_column.Color = Drawing.Color.White
                                        ' The default vehicle's label is bold, and its lift above
                                        ' the column is measured with the bold font.
                                        If VehCompData(i).VehID = MainOptions.DefVehID Then
                                            If MainOptions.Check_3D_Comparison Then
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.44 - VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString("X", font_standard_small_fat).Height * 1.45)
                                            Else
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 - VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString("X", font_standard_small_fat).Height * 1.1)
                                            End If
                                            ' The background box starts 0.55 column widths in; it
                                            ' is as wide as the text and one line high.
                                            Graphic.FillRectangle(brush_column, CSng(TextPosX + (ColWidth * 0.55)), Height, Graphic.MeasureString(Format(VehCompData(i).FuelConsAvg, "0.00"), font_standard_small_fat).Width, Graphic.MeasureString("X", font_standard_small_fat).Height)
                                            Graphic.DrawString(Format(VehCompData(i).FuelConsAvg, "0.00"), font_standard_small_fat, brush_text, CSng(TextPosX + (ColWidth * 0.5)), Height)
                                        Else
                                            If MainOptions.Check_3D_Comparison Then
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.44 - VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString("X", font_standard_small).Height * 1.45)
                                            Else
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.45 - VehCompData(i).FuelConsAvg / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString("X", font_standard_small).Height * 1.1)
                                            End If
                                            Graphic.FillRectangle(brush_column, CSng(TextPosX + (ColWidth * 0.55)), Height, Graphic.MeasureString(Format(VehCompData(i).FuelConsAvg, "0.00"), font_standard_small).Width, Graphic.MeasureString("X", font_standard_small).Height)
                                            Graphic.DrawString(Format(VehCompData(i).FuelConsAvg, "0.00"), font_standard_small, brush_text, CSng(TextPosX + (ColWidth * 0.5)), Height)

                                        End If
                                    End If
                                End If
                            End If
                            ' Only checked vehicles advance the slot, so their columns sit side by
                            ' side.
                            TextPosX = CSng(TextPosX + (2 * ColWidth))
                        End If

                        'Increment the color index
                        If YTickCount >= UBound(MainOptions.Color_Column_Comparison) Then
                            ' Wraps after the last palette entry.
                            YTickCount = 0
                        Else
                            YTickCount = YTickCount + 1
                        End If
                    Next

                    ' Draw the scale for the costs
                    Zeichne_YSkalaDiagramm(Graphic, YInterValue, MaxY, CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93)), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.58)), CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)), pen_visible, font_standard_small, brush_text, CSng(Rect_Frame.Width * 0.005))
                    ' Cost columns restart at the same x as the fuel columns, so both charts line
                    ' up per vehicle.
                    TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.07)) + ColWidth
                    YTickCount = 0
                    ' The category table is built once, before the cost loop.
                    Determine_ColorTableComparison(CompTableColor)

                    'Draw the costs chart
                    For i = 0 To UBound(VehCompData) Step 1
                        If Table_CompVeh.Rows(i).Item(0) = True Then
                            If Not IsNothing(VehCompData(i).Costs) And Not IsNothing(VehCompData(i).CategName) Then
                                ' The bounds of costs and names must match, as in the scale pass.
                                If UBound(VehCompData(i).Costs) = UBound(VehCompData(i).CategName) Then
                                    ' The total is recomputed the same way the scale pass computed
                                    ' it, including the -1 marker.
                                    CostSum = 0
                                    For j = 0 To UBound(VehCompData(i).Costs) Step 1
                                        If VehCompData(i).Costs(j) > -1 Then
                                            CostSum += VehCompData(i).Costs(j)
                                        Else
                                            CostSum = -1
                                            Exit For
                                        End If
                                    Next

                                    ' Draw columns
                                    If CostSum > 0 Then
                                        ' Totals of 0 or -1 draw no column. Stacked mode draws one
                                        ' segment per category.
                                        If MainOptions.Check_DivideCosts_Comparison Then

                                            'Divide cost columns in categories
                                            If MainOptions.Check_3D_Comparison Then
                                                ' Stack base: 0.92 of the height in 3D, 0.93 in 2D.
                                                Height = CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.92))
                                            Else
                                                Height = CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.93))
                                            End If
                                            For j = 0 To UBound(VehCompData(i).Costs) Step 1
                                                ' Segment top = running top − cost / YInterValue ×
                                                ' 0.35 of the height. Costs of 400 and 200 with
                                                ' YInterValue 1000 on a 1000-high frame give a
                                                ' segment 140 tall topping at 790, then one 70 tall
                                                ' topping at 720.
                                                NewYCoordinate = CSng(Height - (VehCompData(i).Costs(j) / YInterValue) * Rect_Frame.Height * 0.35)
                                                If Not IsNothing(CompTableColor) Then
                                                    If CompTableColor.Rows.Count > 0 Then
                                                        For Counter = 0 To CompTableColor.Rows.Count - 1
                                                            ' The first row whose column 1 equals the category
                                                            ' name picks palette color Counter mod palette
                                                            ' length. If no row matches, the brush keeps its
                                                            ' previous color.
                                                            If VehCompData(i).CategName(j) = CompTableColor.Rows(Counter).Item(1) Then
                                                                brush_column.Color = MainOptions.Color_Column_Overview(Counter Mod MainOptions.Color_Column_Overview.Length)
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If

                                                ' Decide whether to draw 2D or 3D columns
                                                If Not MainOptions.Check_3D_Comparison Then
                                                    Graphic.FillRectangle(brush_column, TextPosX, NewYCoordinate, ColWidth, CSng((VehCompData(i).Costs(j) / YInterValue) * Rect_Frame.Height * 0.35))
                                                    Graphic.DrawRectangle(pen_visible, TextPosX, NewYCoordinate, ColWidth, CSng((VehCompData(i).Costs(j) / YInterValue) * Rect_Frame.Height * 0.35))
                                                Else
                                                    Draw_3DColumn(Graphic, TextPosX, NewYCoordinate, CSng((VehCompData(i).Costs(j) / YInterValue) * Rect_Frame.Height * 0.35), YAxisLegendWidth, ColRefWidth, brush_column, pen_visible)
                                                End If
                                                ' The next segment stacks on this one's top.
                                                Height = NewYCoordinate 'Reset the Y value
                                            Next
                                        Else
                                            ' Draw normal columns
                                            brush_column.Color = MainOptions.Color_Column_Comparison(YTickCount)
                                            ' Per-vehicle mode: one column for the whole total, in
                                            ' the vehicle's palette color.
                                            If Not MainOptions.Check_3D_Comparison Then
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.93 - CostSum / YInterValue * Rect_Frame.Height * 0.35)
                                                Graphic.FillRectangle(brush_column, TextPosX, Height, ColWidth, CSng((CostSum / YInterValue) * Rect_Frame.Height * 0.35))
                                                Graphic.DrawRectangle(pen_visible, TextPosX, Height, ColWidth, CSng((CostSum / YInterValue) * Rect_Frame.Height * 0.35))
                                            Else
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.92 - CostSum / YInterValue * Rect_Frame.Height * 0.35)
                                                Draw_3DColumn(Graphic, TextPosX, Height, CSng((CostSum / YInterValue) * Rect_Frame.Height * 0.35), YAxisLegendWidth, ColRefWidth, brush_column, pen_visible)
                                            End If
                                        End If

                                        ' Draw the values above the columns
                                        If MainOptions.Check_ShowValues_Comparison Then
                                            If Not MainOptions.Check_3D_Comparison Then
                                                ' The total label sits 1.1 lines (2D) or 1.45 lines
                                                ' (3D) above the column top.
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.93 - CostSum / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString("X", font_standard_small_fat).Height * 1.1)
                                            Else
                                                Height = CSng(Rect_Frame.Top + Rect_Frame.Height * 0.92 - CostSum / YInterValue * Rect_Frame.Height * 0.35 - Graphic.MeasureString("X", font_standard_small_fat).Height * 1.45)
                                            End If

                                            ' The fit is tested with the 8-point font. The default
                                            ' vehicle's total is drawn bold and centered on the
                                            ' column.
                                            If Graphic.MeasureString(Format(CostSum, "0.00"), font_standard_small).Width <= ColWidth * 1.5 Then
                                                If VehCompData(i).VehID = MainOptions.DefVehID Then
                                                    Graphic.DrawString(Format(CostSum, "0.00"), font_standard_small_fat, brush_text, CSng(TextPosX + (ColWidth * 0.5) - (Graphic.MeasureString(Format(CostSum, "0.00"), font_standard_small_fat)).Width / 2), Height)
                                                Else
                                                    Graphic.DrawString(Format(CostSum, "0.00"), font_standard_small, brush_text, CSng(TextPosX + (ColWidth * 0.5) - (Graphic.MeasureString(Format(CostSum, "0.00"), font_standard_small)).Width / 2), Height)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            'Draw the vehicle name
                            If Is_FitOk Then
                                ' The name is centered under the column at 0.94 of the height, in
                                ' bold for the default vehicle.
                                If VehCompData(i).VehID = MainOptions.DefVehID Then
                                    Graphic.DrawString(CStr(Table_CompVeh.Rows(i).Item(1)), font_standard_fat, brush_text, CSng(TextPosX + (ColWidth / 2) - (Graphic.MeasureString(CStr(Table_CompVeh.Rows(i).Item(1)), font_standard_fat)).Width / 2), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.94)))
                                Else
                                    Graphic.DrawString(CStr(Table_CompVeh.Rows(i).Item(1)), font_standard, brush_text, CSng(TextPosX + (ColWidth / 2) - (Graphic.MeasureString(CStr(Table_CompVeh.Rows(i).Item(1)), font_standard)).Width / 2), CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.94)))
                                End If
                            End If
                            ' Advances only for checked vehicles, matching the fuel chart.
                            TextPosX = CSng(TextPosX + (2 * ColWidth))
                        End If

                        ' Increment the color index
                        If Not MainOptions.Check_DivideCosts_Comparison Then
                            ' Stacked mode colors by category, so the per-vehicle index only moves
                            ' in per-vehicle mode.
                            If YTickCount >= UBound(MainOptions.Color_Column_Comparison) Then
                                YTickCount = 0
                            Else
                                YTickCount = YTickCount + 1
                            End If
                        End If
                    Next

                    ' Draw the color table
                    If MainOptions.Check_DivideCosts_Comparison Then
                        ' The color table starts at 0.71 of the width and 0.48 of the height, with
                        ' one row per category in table order.
                        YTickCount = 0
                        TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71))
                        TextPosY = CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.48))
                        If Not IsNothing(CompTableColor) Then
                            If CompTableColor.Rows.Count > 0 Then
                                For i = 0 To CompTableColor.Rows.Count - 1
                                    ' Palette colors are taken in sequence, by table row.
                                    brush_column.Color = MainOptions.Color_Column_Overview(YTickCount)
                                    Graphic.FillRectangle(brush_column, TextPosX, TextPosY, CSng(Rect_Frame.Width * 0.05), CSng(Rect_Frame.Height * 0.035))
                                    Graphic.DrawRectangle(pen_visible, TextPosX, TextPosY, CSng(Rect_Frame.Width * 0.05), CSng(Rect_Frame.Height * 0.035))
                                    ' The name is placed at 0.78, to the right of the 0.05-wide
                                    ' box.
                                    TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.78))
                                    Graphic.DrawString(CStr(CompTableColor.Rows(i).Item(1)), font_standard_small, brush_text, TextPosX, TextPosY)
                                    If YTickCount >= UBound(MainOptions.Color_Column_Comparison) Then
                                        YTickCount = 0
                                    Else
                                        YTickCount = YTickCount + 1
                                    End If
                                    TextPosY = CSng(TextPosY + (Rect_Frame.Height * 0.05))
                                    ' x returns to 0.71 for the next box, and for the continuation
                                    ' line if one follows.
                                    TextPosX = CSng(Rect_Frame.Left + (Rect_Frame.Width * 0.71))
                                    ' Rows are 0.05 of the height apart, starting at 0.48. Once
                                    ' the next position passes 0.9 and rows are left, a continuation
                                    ' line is written there and the table ends.
                                    If TextPosY > CSng(Rect_Frame.Top + (Rect_Frame.Height * 0.9)) And i < CompTableColor.Rows.Count - 1 Then
                                        Select Case MainOptions.Language
                                            Case "Deutsch"
                                                Graphic.DrawString("...und weitere...", font_standard_small, brush_text, TextPosX, TextPosY)
                                            Case "English"
                                                Graphic.DrawString("...and more...", font_standard_small, brush_text, TextPosX, TextPosY)
                                            Case Else
                                                Graphic.DrawString("...und weitere...", font_standard_small, brush_text, TextPosX, TextPosY)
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
    End Sub

    ''' <summary>
    ''' Draws a bar as a box: the front rectangle at X, Y with the given width and height, then a
    ''' side face on the right and a top face. Both extra faces are filled in a shade of the fill
    ''' color and outlined with ColPen. The depth is ColWidth × AspectRatio3D to the right and a
    ''' third of that upward. Callers pass the slot's 0.75 front width and 0.3, so a 15-wide front
    ''' gets a depth of 4.5 across and 1.5 up.
    ''' </summary>
    Public Sub Draw_3DColumn(ByRef Grafik As Drawing.Graphics, ByVal X As Single, ByVal Y As Single, ByVal ColHeight As Single, ByVal ColWidth As Single, ByVal AspectRatio3D As Single, ByVal FillBrush As Drawing.SolidBrush, ByVal ColPen As Drawing.Pen)

        ' Draw the front face of the column with the standard brush
        Dim BrushColor(2) As Integer
        Dim p1, p2, p3 As Single
        Dim FillColor As String = ""
        ' The front face is drawn first, so the side and top faces are painted over its right and
        ' top edges.
        Grafik.FillRectangle(FillBrush, X, Y, ColWidth, ColHeight)
        Grafik.DrawRectangle(ColPen, X, Y, ColWidth, ColHeight)

        ' Right side face
        Dim L_3DPlane As New System.Drawing.Drawing2D.GraphicsPath
        L_3DPlane.StartFigure()
        ' Side face: from the front's top-right corner up and right to the back, down by the
        ' column height, and back to the front's bottom-right corner.
        L_3DPlane.AddLine(CSng(X + ColWidth), Y, CSng(X + ColWidth + ColWidth * AspectRatio3D), CSng(Y - ColWidth * AspectRatio3D / 3))
        L_3DPlane.AddLine(CSng(X + ColWidth + ColWidth * AspectRatio3D), CSng(Y - ColWidth * AspectRatio3D / 3), CSng(X + ColWidth + ColWidth * AspectRatio3D), CSng(Y + ColHeight - ColWidth * AspectRatio3D / 3))
        L_3DPlane.AddLine(CSng(X + ColWidth + ColWidth * AspectRatio3D), CSng(Y + ColHeight - ColWidth * AspectRatio3D / 3), CSng(X + ColWidth), (Y + ColHeight))
        L_3DPlane.CloseFigure()
        ' The color components pass through Change_RGB_To_HSV, and the third is cut by 15 percent
        ' before conversion back with Change_HSV_To_RGB.
        Change_RGB_To_HSV(CInt(FillBrush.Color.R), CInt(FillBrush.Color.G), CInt(FillBrush.Color.B), p1, p2, p3)
        p3 = p3 - 0.15 * p3
        Change_HSV_To_RGB(p1, p2, p3, BrushColor(0), BrushColor(1), BrushColor(2))

        ' Same hex formatting as the pie walls: two digits per component, giving #RRGGBB.
        FillColor = "#"
        For j = 0 To 2
            If IsNumeric(Hex(BrushColor(j))) Then
                FillColor = FillColor & Format(Hex(BrushColor(j)), "00")
            Else
                FillColor = FillColor & Hex(BrushColor(j)).PadLeft(2, "0"c)
            End If
        Next
        ' Brush for the side face, drawn over the front face's right edge.
        Dim Brush3D_Left As New Drawing.SolidBrush(ColorTranslator.FromHtml(FillColor))
        Grafik.FillPath(Brush3D_Left, L_3DPlane)
        Grafik.DrawPath(ColPen, L_3DPlane)

        ' Top face
        Dim L_3DPlaneT As New System.Drawing.Drawing2D.GraphicsPath
        L_3DPlaneT.StartFigure()
        ' Top face: a parallelogram reaching back from the front's top edge by the depth.
        L_3DPlaneT.AddLine(CSng(X + ColWidth), Y, CSng(X + ColWidth + ColWidth * AspectRatio3D), CSng(Y - ColWidth * AspectRatio3D / 3))
        L_3DPlaneT.AddLine(CSng(X + ColWidth + ColWidth * AspectRatio3D), CSng(Y - ColWidth * AspectRatio3D / 3), CSng(X + ColWidth * AspectRatio3D), CSng(Y - ColWidth * AspectRatio3D / 3))
        L_3DPlaneT.AddLine(CSng(X + ColWidth * AspectRatio3D), CSng(Y - ColWidth * AspectRatio3D / 3), X, Y)
        L_3DPlaneT.CloseFigure()
        ' The top face repeats the same shading, so the side and top faces share one color.
        Change_RGB_To_HSV(CInt(FillBrush.Color.R), CInt(FillBrush.Color.G), CInt(FillBrush.Color.B), p1, p2, p3)
        p3 = p3 - 0.15 * p3
        Change_HSV_To_RGB(p1, p2, p3, BrushColor(0), BrushColor(1), BrushColor(2))

        FillColor = "#"
        For j = 0 To 2
            If IsNumeric(Hex(BrushColor(j))) Then
                FillColor = FillColor & Format(Hex(BrushColor(j)), "00")
            Else
                FillColor = FillColor & Hex(BrushColor(j)).PadLeft(2, "0"c)
            End If
        Next
        ' Brush for the top face; it is filled and then outlined with the same pen as the other
        ' faces.
        Dim Brush3D_Left_T As New Drawing.SolidBrush(ColorTranslator.FromHtml(FillColor))
        Grafik.FillPath(Brush3D_Left_T, L_3DPlaneT)
        Grafik.DrawPath(ColPen, L_3DPlaneT)
    End Sub

End Module
