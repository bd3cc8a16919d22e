' Draws a bar chart of column 7 of TableConsumption onto picEvaluation, with a date label under
' each bar. When value display is on, it also draws brackets above the bars that group consecutive
' rows by month and label each bracket with the mileage covered. DrawChart_Mileage works in a
' scaled 194.71 x 100 coordinate space. It reads column 0 as the row date, column 1 as the reading
' used for monthly differences and column 7 as the bar height. It relies on StartDate, EndDate,
' MainOptions and the helpers Zeichne_YSkalaDiagramm, Draw_3DColumn and
' Translate_Unit_Idx_To_Name, and paints directly through CreateGraphics, so the chart is not kept
' when the control repaints itself later.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

#Region "Properties"

#End Region

#Region "Zeichnen"

    ''' <summary>
    ''' The plot area runs from x 12 to 180 and from the baseline at y 92 up to y 30, which gives
    ''' bars at most 62 units of height; the month brackets sit above it between y 24 and 27, with
    ''' their labels at y 19.
    ''' </summary>
    Private Sub DrawChart_Mileage()

        Dim ColWidth As Single = 0
        Dim BorderWidth As Single = 0
        Dim Line As Integer
        Dim BrushColumn As New SolidBrush(MainOptions.Color_Column_Mileage)
        Dim BrushText As New SolidBrush(Color.Black)
        Dim FontCaption As New Font("Microsoft Sans Serif", 2.3, FontStyle.Bold)
        Dim FontText As New Font("Microsoft Sans Serif", 2.2)
        Dim PenFrame As New Pen(Color.Black, 0.1)
        Dim g As Graphics
        Dim YPos As Single
        Dim StartMileage As Integer, EndMileage As Integer
        Dim MonthNumber As Integer
        Dim LastLine As Integer
        Dim ValueHeight As Single = 0
        Dim Value As Single = 0
        Dim SizeText As New SizeF
        Dim PosX As Single
        Dim PosText As Single = 0
        Dim Depth As Single = 0.3

        'Zeichnen
        picEvaluation.BackColor = MainOptions.Color_Background_Fuel
        ' Refresh repaints the control with the new background synchronously, so the drawing below
        ' lands on top instead of being wiped by a pending paint.
        picEvaluation.Refresh()
        g = picEvaluation.CreateGraphics
        ' Maps logical units onto the whole box so every coordinate, pen width and font size below
        ' does not depend on control size: x runs 0 to 194.71 and y runs 0 to 100.
        g.ScaleTransform(picEvaluation.Width / 194.71, picEvaluation.Height / 100)

        'Titel
        Select Case MainOptions.Language
            ' Any language other than English falls back to the German caption.
            Case "Deutsch"
                g.DrawString("Wegstrecke (" & StartDate & " - " & EndDate & ")", FontCaption, BrushText, 5, 1)
            Case "English"
                g.DrawString("Driven mileage (" & StartDate & " - " & EndDate & ")", FontCaption, BrushText, 5, 1)
            Case Else
                g.DrawString("Wegstrecke (" & StartDate & " - " & EndDate & ")", FontCaption, BrushText, 5, 1)
        End Select

        'Zeichnen Achse 
        g.DrawLine(PenFrame, 12, 92, 12, 30) 'Y-Achse
        g.DrawLine(PenFrame, 12, 92, 180, 92) 'X-Achse

        'Y-Achsen Beschriftung
        g.RotateTransform(270)
        ' After the 270 degree rotation a point (x, y) lands at (y, -x), so drawing at (-55, 0)
        ' puts the unit label on the left edge at height 55, reading bottom to top.
        g.DrawString(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText, BrushText, -55, 0)
        ' Rotating back by -270 restores the plain scale transform before any further drawing.
        g.RotateTransform(-270)

        ' With no table or no rows, only the caption, axes and unit label are drawn.
        If Not IsNothing(TableConsumption) Then
            If TableConsumption.Rows.Count > 0 Then
                'Spaltenbreite anhand der Anzahl
                If TableConsumption.Rows.Count <= 10 Then
                    ColWidth = 8
                Else
                    ' Bars and gaps alternate with a leading gap, so n rows need 2n+1 widths on
                    ' the 168-unit axis; for example 20 rows give 168/41 ≈ 4.1. Up to 10 rows keep
                    ' the fixed width 8, and with 10 rows the last bar ends at x 172.
                    ColWidth = 168 / (2 * TableConsumption.Rows.Count + 1)
                End If
                ' BorderWidth is used only by the 3D column drawing.
                BorderWidth = ColWidth * 0.75

                'Maximaler Wert
                For Line = 0 To TableConsumption.Rows.Count - 1
                    ' Value starts at 0, so if no row has a positive column 7 the maximum handed
                    ' to the scale stays 0.
                    If Value < CSng(TableConsumption.Rows(Line)(7)) Then
                        Value = TableConsumption.Rows(Line)(7)
                    End If
                Next

                'Y-Raster
                Zeichne_YSkalaDiagramm(g, ValueHeight, Value, 92, 30, 12, PenFrame, FontText, BrushText, 1)

                'Zeichnen Balken
                PosX = 12 + ColWidth
                ' PosX starts one column width right of the Y axis, and each row advances it by
                ' two widths, leaving a one-width gap between bars. The month-tracking variables
                ' are reset here and are re-seeded from the first row when brackets are drawn.
                MonthNumber = StartDate.Month
                EndMileage = 0
                StartMileage = 0
                LastLine = 0

                For Line = 0 To TableConsumption.Rows.Count - 1

                    'Balken
                    If TableConsumption.Rows(Line)(7) > 0 Then
                        ' Rows whose column 7 is zero or negative get no bar but still occupy a
                        ' slot and get a date label.
                        If Not MainOptions.Check_Chart_3D_Fuel Then
                            ' Bar height is the value's share of ValueHeight times 62; for
                            ' example, value 300 with ValueHeight 600 gives a height of 31 and a
                            ' top at y 61.
                            YPos = 92 - (TableConsumption.Rows(Line)(7) / ValueHeight) * 62
                            g.FillRectangle(BrushColumn, PosX, YPos, ColWidth, (TableConsumption.Rows(Line)(7) / ValueHeight) * 62)
                            g.DrawRectangle(PenFrame, PosX, YPos, ColWidth, (TableConsumption.Rows(Line)(7) / ValueHeight) * 62)
                            'Wert anzeigen
                            If MainOptions.Check_ShowValues_Fuel Then
                                If TableConsumption.Rows(Line)(7) > 0 Then
                                    g.DrawString(TableConsumption.Rows(Line)(7), FontText, BrushText, PosX + ColWidth / 2 - g.MeasureString(TableConsumption.Rows(Line)(7), FontText).Width / 2, YPos - 3.5)
                                End If
                            End If
                        Else
                            ' The 3D branch uses a baseline one unit higher (91) and places the
                            ' value label one unit further up than the flat bars.
                            YPos = 91 - (TableConsumption.Rows(Line)(7) / ValueHeight) * 62
                            Draw_3DColumn(g, PosX, YPos, (TableConsumption.Rows(Line)(7) / ValueHeight) * 62, BorderWidth, Depth, BrushColumn, PenFrame)
                            'Wert anzeigen
                            If MainOptions.Check_ShowValues_Fuel Then
                                If TableConsumption.Rows(Line)(7) > 0 Then
                                    g.DrawString(TableConsumption.Rows(Line)(7), FontText, BrushText, PosX + ColWidth / 2 - g.MeasureString(TableConsumption.Rows(Line)(7), FontText).Width / 2, YPos - 4.5)
                                End If
                            End If
                        End If
                    End If

                    ' Date labels under the bars are drawn in black.
                    BrushText.Color = Color.Black
                    ' Label width is tested against two column widths, one bar plus one gap. The
                    ' full day and month are shown if "00.00" fits, only the month if "00" fits,
                    ' and otherwise no date label at all; each label is centred on its bar at y
                    ' 93, just below the axis.
                    If g.MeasureString("00.00", FontText).Width <= (2 * ColWidth) Then
                        g.DrawString(Format(TableConsumption.Rows(Line)(0), "dd.MM"), FontText, BrushText, PosX + ColWidth * 0.5 - g.MeasureString(Format(TableConsumption.Rows(Line)(0), "dd.MM"), FontText).Width / 2, 93)
                    Else
                        If g.MeasureString("00", FontText).Width <= (2 * ColWidth) Then
                            g.DrawString(Format(TableConsumption.Rows(Line)(0), "MM"), FontText, BrushText, PosX + ColWidth * 0.5 - g.MeasureString(Format(TableConsumption.Rows(Line)(0), "MM"), FontText).Width / 2, 93)
                        End If
                    End If
                    PosX = PosX + 2 * ColWidth

                    'Summe Monat berechnen
                    If MainOptions.Check_ShowValues_Fuel Then
                        ' StartMileage holds the column 1 reading at the end of the previous
                        ' month, or the first reading for the first month. EndMileage holds the
                        ' latest reading in the current month, and LastLine is the row index where
                        ' the current month began.
                        If Line = 0 Then
                            'Erster Wert
                            MonthNumber = CDate(TableConsumption.Rows(Line)(0)).Month
                            ' Both readings start equal. With a single row only this branch runs,
                            ' so no bracket is drawn.
                            StartMileage = TableConsumption.Rows(Line)(1)
                            EndMileage = TableConsumption.Rows(Line)(1)
                        Else
                            If Line = TableConsumption.Rows.Count - 1 Then
                                'Letzter Wert
                                If CDate(TableConsumption.Rows(Line)(0)).Month = MonthNumber Then
                                    EndMileage = TableConsumption.Rows(Line)(1)
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5F, 24)
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    g.DrawLine(PenFrame, 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    ' The difference is labelled only when both readings are
                                    ' positive and the later one is larger, and only if the text
                                    ' fits between the bracket ends; it is centred on the bracket
                                    ' at y 19.
                                    If EndMileage > 0 And StartMileage > 0 And EndMileage > StartMileage Then
                                        If 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5 - (12 + LastLine * 2 * ColWidth + ColWidth * 0.5) > g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText).Width Then
                                            PosText = (12 + LastLine * 2 * ColWidth + ColWidth * 0.5 + 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5) / 2
                                            SizeText = g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText)
                                            PosText = PosText - SizeText.Width / 2
                                            g.DrawString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText, BrushText, PosText, 19)
                                        End If
                                    End If
                                Else
                                    'Einzeichnen der letzten Linie
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + Line * 2 * ColWidth + ColWidth * 0.5F, 24)
                                    ' The last row starts a new month, so this closes the previous
                                    ' month's bracket at the gap before this bar, then opens a
                                    ' one-row bracket for the last row below.
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    g.DrawLine(PenFrame, 12 + Line * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + Line * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    If EndMileage > 0 And StartMileage > 0 And EndMileage > StartMileage Then
                                        If 12 + Line * 2 * ColWidth + ColWidth * 0.5 - (12 + LastLine * 2 * ColWidth + ColWidth * 0.5) > g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText).Width Then
                                            PosText = (12 + LastLine * 2 * ColWidth + ColWidth * 0.5 + 12 + Line * 2 * ColWidth + ColWidth * 0.5) / 2
                                            SizeText = g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText)
                                            PosText = PosText - SizeText.Width / 2
                                            g.DrawString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText, BrushText, PosText, 19)
                                        End If
                                    End If

                                    ' The new month's difference is measured from the last reading
                                    ' of the previous month, not from its own first reading.
                                    StartMileage = EndMileage
                                    EndMileage = TableConsumption.Rows(Line)(1)
                                    MonthNumber = CDate(TableConsumption.Rows(Line)(0)).Month
                                    LastLine = Line
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5F, 24)
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    g.DrawLine(PenFrame, 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    If EndMileage > 0 And StartMileage > 0 And EndMileage > StartMileage Then
                                        If 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5 - (12 + LastLine * 2 * ColWidth + ColWidth * 0.5) > g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText).Width Then
                                            PosText = (12 + LastLine * 2 * ColWidth + ColWidth * 0.5 + 12 + (Line + 1) * 2 * ColWidth + ColWidth * 0.5) / 2
                                            SizeText = g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText)
                                            PosText = PosText - SizeText.Width / 2
                                            g.DrawString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText, BrushText, PosText, 19)
                                        End If
                                    End If
                                End If
                            Else
                                ' Only the month number is compared, not the year. Rows in the
                                ' same month just move the end reading forward, and the bracket is
                                ' drawn once the month changes or the last row is reached.
                                If CDate(TableConsumption.Rows(Line)(0)).Month = MonthNumber Then
                                    EndMileage = TableConsumption.Rows(Line)(1)
                                Else
                                    'Linie und Endmileage einzeichnen, da neuer Monat beginnt
                                    '24 = Position der Klammer-Linien
                                    '27 = Position der Klammer-Striche
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + Line * 2 * ColWidth + ColWidth * 0.5F, 24)
                                    g.DrawLine(PenFrame, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + LastLine * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    g.DrawLine(PenFrame, 12 + Line * 2 * ColWidth + ColWidth * 0.5F, 24, 12 + Line * 2 * ColWidth + ColWidth * 0.5F, 27)
                                    If EndMileage > 0 And StartMileage > 0 And EndMileage > StartMileage Then
                                        If 12 + Line * 2 * ColWidth + ColWidth * 0.5 - (12 + LastLine * 2 * ColWidth + ColWidth * 0.5) > g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText).Width Then
                                            PosText = (12 + LastLine * 2 * ColWidth + ColWidth * 0.5 + 12 + Line * 2 * ColWidth + ColWidth * 0.5) / 2
                                            SizeText = g.MeasureString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText)
                                            PosText = PosText - SizeText.Width / 2
                                            g.DrawString(EndMileage - StartMileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage"), FontText, BrushText, PosText, 19)
                                        End If
                                    End If

                                    ' The closed month's end reading becomes the start of the
                                    ' month that begins at this row, as in the last-row case.
                                    StartMileage = EndMileage
                                    EndMileage = TableConsumption.Rows(Line)(1)
                                    MonthNumber = CDate(TableConsumption.Rows(Line)(0)).Month
                                    LastLine = Line
                                End If
                            End If
                        End If
                    End If
                Next Line
            End If
        End If

        ' Releases the graphics object from CreateGraphics and the brushes, fonts and pen created
        ' at the top of the method.
        g.Dispose()
        BrushColumn.Dispose()
        BrushText.Dispose()
        FontCaption.Dispose()
        FontText.Dispose()
        PenFrame.Dispose()
    End Sub

#End Region


End Class
