' Draws an overview of category totals from TableCategorySum into picEvaluation, followed by a
' colour legend. The two flags choose between a flat pie, a tilted 3D pie, flat columns and 3D
' columns. Column 1 of each row holds the amount and column 0 the label; the amounts give a grand
' total for slice sizes and percentages, and a largest value for column scaling. All drawing uses
' a 194.71 by 100 unit logical space. The chart and the legend step through
' MainOptions.Color_Column_Overview with the same wrapping index, so the swatches match the slices
' or columns.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Is_ColumnChart selects columns over a pie, and Is_Shadow_or_3D then selects the 3D form of
    ''' either. When TableCategorySum is Nothing or empty only the title is drawn.
    ''' </summary>
    Private Sub DrawChart_Overview(ByVal Is_ColumnChart As Boolean, ByVal Is_Shadow_or_3D As Boolean)

        Dim RGB(2) As Integer
        Dim Hue, Saturation, Brightness As Single
        Dim Color_Code As String = ""

        Dim Max_Value As Single = 0
        Dim Max_Bar As Single = 0
        Dim Max_Axis As Single = 0

        Dim X As Integer
        Dim Y As Integer
        Dim End_Y As Single = 0
        Dim Anfangswinkel As Single = 0
        Dim Startwinkel As Single = 0
        Dim Endwinkel As Single = 0
        Dim Number_of_Columns As Integer = 0
        Dim Plus_Pos As Single = 0

        Dim Column_Width As Single = 0
        Dim Padding_Y As Single = 0
        Dim Y0_Pos As Single
        Dim Error_Message As String = ""
        Dim Start_Point As Single
        Dim Column_Depth As Single = 0.3

        'Pens und Objekte erzeugen 
        Dim P_Schwarz As New Pen(System.Drawing.Color.Black, 0.1)
        Dim P_Helles_Rot As New Pen(System.Drawing.Color.Red, 0.5)
        Dim Font_Bold As New Font("Microsoft Sans Serif", 2.3, FontStyle.Bold)
        Dim Font_Normal As New Font("Microsoft Sans Serif", 2.2)
        Dim Brush_Black As New SolidBrush(System.Drawing.Color.Black)
        Dim Brush As New SolidBrush(System.Drawing.Color.Gray)

        'Objekte auf die Seite zeichnen 
        picEvaluation.BackColor = MainOptions.Color_Background_Overview
        ' Refresh repaints the box in the new background colour, clearing any earlier chart before
        ' the new one is drawn on top.
        picEvaluation.Refresh()
        Dim g As Graphics = picEvaluation.CreateGraphics
        ' Scales the drawing so the page is 194.71 units wide and 100 high whatever the box size;
        ' every coordinate below is in these units.
        g.ScaleTransform((picEvaluation.Width / 194.71), (picEvaluation.Height / 100))

        ' Unknown languages fall back to the German text, here and in every later language switch.
        Select Case MainOptions.Language
            Case "Deutsch"
                g.DrawString("Übersicht aller Ausgaben (" & StartDate & " - " & EndDate & ")", Font_Bold, Brush_Black, 5, 1)
            Case "English"
                g.DrawString("Overview of all costs (" & StartDate & " - " & EndDate & ")", Font_Bold, Brush_Black, 5, 1)
            Case Else
                g.DrawString("Übersicht aller Ausgaben (" & StartDate & " - " & EndDate & ")", Font_Bold, Brush_Black, 5, 1)
        End Select

        If Not IsNothing(TableCategorySum) Then
            If TableCategorySum.Rows.Count > 0 Then
                ' One pass computes both the grand total (Max_Value, used for angles and
                ' percentages) and the largest single amount (Max_Bar, used for the column scale
                ' and the all-zero check). An amount of -1 or less sets Max_Value to -1 and stops
                ' the loop, which sends control to the error branch.
                For X = 0 To TableCategorySum.Rows.Count - 1
                    If TableCategorySum.Rows(X).Item(1) > -1 Then
                        Max_Value += TableCategorySum.Rows(X).Item(1)
                        If Max_Bar < TableCategorySum.Rows(X).Item(1) Then
                            Max_Bar = TableCategorySum.Rows(X).Item(1)
                        End If
                    Else
                        Max_Value = -1
                        Exit For
                    End If
                Next

                If Max_Value > -1 Then
                    If Not Is_ColumnChart Then
                        If Not Is_Shadow_or_3D Then 'Übersicht als 2D zeichnen 
                            ' Skips the pie when every amount is zero, because the slice fractions
                            ' below divide by the total.
                            If Max_Bar > 0 Then
                                Number_of_Columns = 0
                                For X = 0 To TableCategorySum.Rows.Count - 1
                                    Brush.Color = MainOptions.Color_Column_Overview(Number_of_Columns)
                                    ' Slices run cumulatively from angle 0, and each sweep is the
                                    ' row's share of the total times 360; for amounts 30 and 10
                                    ' (total 40) the first slice covers 0 to 270 and the second
                                    ' 270 to 360.
                                    End_Y = Anfangswinkel + (TableCategorySum.Rows(X).Item(1) / Max_Value) * 360
                                    g.FillPie(Brush, 10, 20, 60, 60, Anfangswinkel, End_Y - Anfangswinkel)
                                    g.DrawPie(P_Schwarz, 10, 20, 60, 60, Anfangswinkel, End_Y - Anfangswinkel)
                                    Anfangswinkel = End_Y
                                    ' The palette index wraps to 0 after the last colour, so with
                                    ' colours 0 to 7 the ninth row reuses colour 0.
                                    If Number_of_Columns >= UBound(MainOptions.Color_Column_Overview) Then
                                        Number_of_Columns = 0
                                    Else
                                        Number_of_Columns += 1
                                    End If
                                Next
                            End If
                        Else 'Übersicht als 3D zeichnen 
                            If Max_Bar > 0 Then
                                Number_of_Columns = 0

                                ' With Axis 35, Radius_Y is 35 × 0.2588 ≈ 9.058, which is why the
                                ' top pie below is 18.116 high and centred at y 44.058; this
                                ' ellipse, drawn 10 units lower at y 45, outlines the base.
                                Dim Axis As Single = 35 'Radius in x-Richtung 
                                Dim Radius_Y As Single = Axis * 0.2588 'Radius in y-Richtung 
                                g.DrawEllipse(P_Schwarz, 10, 45, 2 * Axis, 2 * Radius_Y)

                                For X = 0 To TableCategorySum.Rows.Count - 1
                                    Brush.Color = MainOptions.Color_Column_Overview(Number_of_Columns)
                                    ' End_Y is the slice boundary measured on an undistorted
                                    ' circle.
                                    End_Y = Anfangswinkel + (TableCategorySum.Rows(X).Item(1) / Max_Value) * 360

                                    ' The last slice is forced to end at exactly 360 so the ring
                                    ' closes despite rounding in the conversion below.
                                    If X = (TableCategorySum.Rows.Count - 1) Then
                                        Endwinkel = 360
                                    Else
                                        ' Converts the circle angle to a true polar angle on the
                                        ' flattened ellipse: take the ellipse point for that
                                        ' angle, then measure its direction by quadrant. For End_Y
                                        ' 45, X_Pos ≈ 24.75 and Y_Pos ≈ 6.405, giving Endwinkel ≈
                                        ' 14.5, so each slice keeps its share of the ellipse area.
                                        Dim X_Pos As Single = Axis * System.Math.Cos(End_Y * System.Math.PI / 180)
                                        Dim Y_Pos As Single = Radius_Y * System.Math.Sin(End_Y * System.Math.PI / 180)


                                        ' Each branch takes atan of a positive ratio from the
                                        ' nearest axis so the result falls in 0 to 360; a zero
                                        ' Y_Pos with negative X_Pos is set to 180 directly instead
                                        ' of dividing by zero.
                                        If X_Pos >= 0 And Y_Pos >= 0 Then
                                            Endwinkel = System.Math.Atan(Y_Pos / X_Pos) * 180 / System.Math.PI
                                        ElseIf X_Pos < 0 And Y_Pos >= 0 Then
                                            If Y_Pos > 0 Then
                                                Endwinkel = 90 + System.Math.Atan(System.Math.Abs(X_Pos) / Y_Pos) * 180 / System.Math.PI
                                            Else
                                                Endwinkel = 180
                                            End If
                                        ElseIf X_Pos < 0 And Y_Pos < 0 Then
                                            Endwinkel = 180 + System.Math.Atan(System.Math.Abs(Y_Pos) / System.Math.Abs(X_Pos)) * 180 / System.Math.PI
                                        ElseIf X_Pos >= 0 And Y_Pos < 0 Then
                                            Endwinkel = 270 + System.Math.Atan(X_Pos / System.Math.Abs(Y_Pos)) * 180 / System.Math.PI
                                        End If
                                    End If

                                    ' A slice's side wall is one closed path: the front arc of the
                                    ' upper ellipse (y 35), then the same arc run backwards on the
                                    ' lower ellipse (y 45), enclosing the visible rim between
                                    ' them.
                                    Dim SeitenTop_Pfad As New Drawing2D.GraphicsPath
                                    Dim SeitenBottom_Rechteck As New Rectangle(10, 35, 70, 18)
                                    Dim SeitenTop_Rechteck As New Rectangle(10, 45, 70, 18)

                                    ' Only slices in the front half get a rim (angles below 180,
                                    ' the lower half on screen since y grows downward). A slice
                                    ' crossing 180 has its rim cut at 180, and slices starting at
                                    ' 180 or later get none. The test uses circle angles while the
                                    ' arcs use converted ones, which lie in the same half.
                                    If Anfangswinkel < 180 And End_Y <= 180 Then
                                        SeitenTop_Pfad.StartFigure()
                                        SeitenTop_Pfad.AddArc(SeitenBottom_Rechteck, Startwinkel, Endwinkel - Startwinkel) 'Hohen Bogen
                                        SeitenTop_Pfad.AddArc(SeitenTop_Rechteck, Endwinkel, Startwinkel - Endwinkel) 'Niedrigen Bogen
                                    ElseIf Anfangswinkel < 180 And End_Y > 180 Then
                                        SeitenTop_Pfad.StartFigure()
                                        SeitenTop_Pfad.AddArc(SeitenBottom_Rechteck, Startwinkel, 180 - Startwinkel) 'Hohen Bogen
                                        SeitenTop_Pfad.AddArc(SeitenTop_Rechteck, 180, Startwinkel - 180) 'Niedrigen Bogen
                                    End If
                                    SeitenTop_Pfad.CloseFigure()

                                    ' The rim colour is the slice colour with its brightness cut
                                    ' to 75% through an HSV round trip, so the side looks shaded.
                                    Change_RGB_To_HSV(Brush.Color.R, Brush.Color.G, Brush.Color.B, Hue, Saturation, Brightness) 'Farben bestimmen 
                                    Brightness -= 0.25 * Brightness
                                    Change_HSV_To_RGB(Hue, Saturation, Brightness, RGB(0), RGB(1), RGB(2))

                                    ' Builds a #RRGGBB string for ColorTranslator.FromHtml with
                                    ' each channel padded to two hex digits: 5 becomes 05 through
                                    ' Format and 10 (hex A) becomes 0A through PadLeft.
                                    Color_Code = "#" 'Farbe in HTML-Codierung ändern 
                                    For Y = 0 To 2
                                        If IsNumeric(Hex(RGB(Y))) Then
                                            Color_Code &= Format(Hex(RGB(Y)), "00")
                                        Else
                                            Color_Code &= Hex(RGB(Y)).PadLeft(2, "0"c)
                                        End If
                                    Next

                                    Dim RF_Farbe As New SolidBrush(Drawing.ColorTranslator.FromHtml(Color_Code))
                                    If Anfangswinkel < 180 And End_Y <= 180 Then
                                        g.FillPath(RF_Farbe, SeitenTop_Pfad)
                                    ElseIf Anfangswinkel < 180 And End_Y > 180 Then
                                        g.FillPath(RF_Farbe, SeitenTop_Pfad)
                                    End If

                                    RF_Farbe.Dispose()
                                    SeitenTop_Pfad.Dispose()
                                    ' The top slice is drawn after its rim so it covers the rim's
                                    ' upper arc; Startwinkel then carries the converted end angle
                                    ' into the next slice.
                                    g.FillPie(Brush, 10, 35, 70, 18.116F, Startwinkel, Endwinkel - Startwinkel)
                                    g.DrawPie(P_Schwarz, 10, 35, 70, 18.116F, Startwinkel, Endwinkel - Startwinkel)
                                    Anfangswinkel = End_Y
                                    Startwinkel = Endwinkel
                                    If Number_of_Columns >= UBound(MainOptions.Color_Column_Overview) Then
                                        Number_of_Columns = 0
                                    Else
                                        Number_of_Columns += 1
                                    End If
                                Next
                                ' Angles are reset and recomputed in a second pass so the vertical
                                ' edges lie over all the rims instead of being covered by later
                                ' fills.
                                End_Y = 0

                                Anfangswinkel = 0
                                g.DrawLine(P_Schwarz, 10, 44.058F, 10, 54.058F)
                                g.DrawLine(P_Schwarz, 10 + 70, 44.058F, 10 + 70, 54.058F)

                                For X = 0 To TableCategorySum.Rows.Count - 1
                                    End_Y = Anfangswinkel + (TableCategorySum.Rows(X).Item(1) / Max_Value) * 360

                                    If Anfangswinkel < 180 And End_Y <= 180 Then
                                        ' The circle angle is used directly here, because 45 +
                                        ' 35·cos and 44.058 + 9.058·sin already give the point on
                                        ' the top ellipse; a 10-unit line down marks each slice
                                        ' boundary on the front half.
                                        g.DrawLine(P_Schwarz, CSng(45 + 35 * System.Math.Cos(End_Y * System.Math.PI / 180)), CSng(44.058 + 9.058 * System.Math.Sin(End_Y * System.Math.PI / 180)), CSng(45 + 35 * System.Math.Cos(End_Y * System.Math.PI / 180)), CSng(54.058 + 9.058 * System.Math.Sin(End_Y * System.Math.PI / 180)))
                                    End If
                                    Anfangswinkel = End_Y
                                Next
                            End If
                        End If
                    Else 'Übersicht als Säulendiagramm zeichnen 
                        ' Plus_Pos is the plot width. It shrinks from 140 to 120 when the legend
                        ' shows amounts, since that legend starts at x 130 instead of 150.
                        If MainOptions.Check_ShowValues_Overview Then
                            Plus_Pos = 120
                        Else
                            Plus_Pos = 140
                        End If

                        g.DrawLine(P_Schwarz, 10, 90, 10 + Plus_Pos, 90) 'X-Achse 
                        ' The Y axis runs from the baseline at y 90 up to y 20, a 70-unit plot
                        ' height.
                        g.DrawLine(P_Schwarz, 10, 90, 10, 20)

                        If TableCategorySum.Rows.Count > 0 Then
                            ' Each column is w wide with half-width gaps between columns and at
                            ' both ends, so n·w + (n+1)·w/2 = Plus_Pos. For 3 columns and Plus_Pos
                            ' 140, w = 140 / 5 = 28, and the columns start at x 24, 66 and 108.
                            Column_Width = (Plus_Pos / (1.5 * TableCategorySum.Rows.Count + 0.5))
                            Padding_Y = (Column_Width * 0.75)
                            ' Max_Axis goes in at 0 and afterwards serves as the value at the top
                            ' of the 70-unit scale, so this call precedes every column placement.
                            Zeichne_YSkalaDiagramm(g, Max_Axis, Max_Bar, 90, 20, 10, P_Schwarz, Font_Normal, Brush_Black, 1.5)

                            Number_of_Columns = 0
                            Start_Point = 10 + Column_Width / 2

                            If Max_Bar > 0 Then
                                For X = 0 To TableCategorySum.Rows.Count - 1
                                    Brush.Color = MainOptions.Color_Column_Overview(Number_of_Columns)
                                    If Is_Shadow_or_3D = False Then
                                        ' Height is the amount's fraction of Max_Axis times 70,
                                        ' measured up from y 90; with Max_Axis 100 an amount of 50
                                        ' gives a 35-unit column topped at y 55.
                                        Y0_Pos = 90 - (TableCategorySum.Rows(X).Item(1) / Max_Axis) * 70
                                        g.FillRectangle(Brush, Start_Point, Y0_Pos, Column_Width, (TableCategorySum.Rows(X).Item(1) / Max_Axis) * 70)
                                        g.DrawRectangle(P_Schwarz, Start_Point, Y0_Pos, Column_Width, (TableCategorySum.Rows(X).Item(1) / Max_Axis) * 70)
                                    Else
                                        ' 3D columns are lifted 2 units above the baseline;
                                        ' Padding_Y (three quarters of the width) and Column_Depth
                                        ' go to Draw_3DColumn.
                                        Y0_Pos = 90 - 2 - (TableCategorySum.Rows(X).Item(1) / Max_Axis) * 70
                                        Draw_3DColumn(g, Start_Point, Y0_Pos, (TableCategorySum.Rows(X).Item(1) / Max_Axis) * 70, Padding_Y, Column_Depth, Brush, P_Schwarz)
                                    End If
                                    ' Steps one column width plus one half-width gap.
                                    Start_Point = Start_Point + 1.5 * Column_Width
                                    If Number_of_Columns >= UBound(MainOptions.Color_Column_Overview) Then
                                        Number_of_Columns = 0
                                    Else
                                        Number_of_Columns += 1
                                    End If
                                Next
                            End If
                        End If
                    End If

                    ' Legend rows start at y 18 and the palette index restarts at 0, so entries
                    ' get the same colours as the chart.
                    Number_of_Columns = 0
                    Y0_Pos = 18
                    For X = 0 To TableCategorySum.Rows.Count - 1
                        ' Zero amounts get no legend entry, but the palette index below still
                        ' advances for them, keeping later swatches matched to their slices or
                        ' columns.
                        If TableCategorySum.Rows(X).Item(1) > 0.0 Then
                            ' Once the next entry would start at y 90 or lower, a trailing "more"
                            ' note is written at the current legend x and the legend stops.
                            If Y0_Pos < 90 Then
                                Brush.Color = MainOptions.Color_Column_Overview(Number_of_Columns)
                                If MainOptions.Check_ShowValues_Overview Then 'In Legende absolute Zahlen anzeigen 
                                    Start_Point = 130
                                    g.FillRectangle(Brush, Start_Point, Y0_Pos, 10, 3.5F)
                                    g.DrawRectangle(P_Schwarz, Start_Point, Y0_Pos, 10, 3.5F)
                                    Select Case MainOptions.Language
                                        Case "Deutsch"
                                            g.DrawString(TableCategorySum.Rows(X).Item(0), Font_Normal, Brush_Black, Start_Point + 12, Y0_Pos)
                                        Case "English"
                                            g.DrawString(TableCategorySum.Rows(X).Item(0), Font_Normal, Brush_Black, Start_Point + 12, Y0_Pos)
                                        Case Else
                                            g.DrawString(TableCategorySum.Rows(X).Item(0), Font_Normal, Brush_Black, Start_Point + 12, Y0_Pos)
                                    End Select
                                    Brush.Color = MainOptions.Color_Background_Overview
                                    ' A background-coloured box from x 159 covers any part of a
                                    ' long label that runs into the amount column.
                                    g.FillRectangle(Brush, Start_Point + 29, Y0_Pos, 50, 3.5F)
                                    ' The amount is right-aligned on x 171 by subtracting its
                                    ' measured width; the currency name starts at 171, and the
                                    ' percentage of the total follows the currency name.
                                    g.DrawString(Format(TableCategorySum.Rows(X).Item(1), "0.00"), Font_Normal, Brush_Black, Start_Point + 41 - g.MeasureString(Format(TableCategorySum.Rows(X).Item(1), "0.00"), Font_Normal).Width, Y0_Pos)
                                    g.DrawString(MainOptions.DefCurr.Name, Font_Normal, Brush_Black, Start_Point + 41, Y0_Pos)
                                    g.DrawString("(" & Format((TableCategorySum.Rows(X).Item(1) / Max_Value) * 100, "0.0") & " %)", Font_Normal, Brush_Black, Start_Point + 41 + g.MeasureString(MainOptions.DefCurr.Name, Font_Normal).Width, Y0_Pos)
                                Else 'In Legende nur in Prozent anzeigen 
                                    Start_Point = 150
                                    g.FillRectangle(Brush, Start_Point, Y0_Pos, 10, 3.5F)
                                    g.DrawRectangle(P_Schwarz, Start_Point, Y0_Pos, 10, 3.5F)
                                    Select Case MainOptions.Language
                                        Case "Deutsch"
                                            g.DrawString(TableCategorySum.Rows(X).Item(0), Font_Normal, Brush_Black, Start_Point + 12, Y0_Pos)
                                        Case "English"
                                            g.DrawString(TableCategorySum.Rows(X).Item(0), Font_Normal, Brush_Black, Start_Point + 12, Y0_Pos)
                                        Case Else
                                            g.DrawString(TableCategorySum.Rows(X).Item(0), Font_Normal, Brush_Black, Start_Point + 12, Y0_Pos)
                                    End Select
                                    Brush.Color = MainOptions.Color_Background_Overview
                                    ' In percent-only mode the mask and the percentage both start
                                    ' at x 182.
                                    g.FillRectangle(Brush, Start_Point + 32, Y0_Pos, 50, 3.5F)
                                    g.DrawString(Format((TableCategorySum.Rows(X).Item(1) / Max_Value) * 100, "0.0") & " %", Font_Normal, Brush_Black, Start_Point + 32, Y0_Pos)
                                End If
                            Else
                                Select Case MainOptions.Language
                                    Case "Deutsch"
                                        g.DrawString("...und weitere...", Font_Normal, Brush_Black, Start_Point, Y0_Pos)
                                    Case "English"
                                        g.DrawString("...and more...", Font_Normal, Brush_Black, Start_Point, Y0_Pos)
                                    Case Else
                                        g.DrawString("...und weitere...", Font_Normal, Brush_Black, Start_Point, Y0_Pos)
                                End Select
                                Exit For
                            End If

                            ' Line spacing is twice the font's text height.
                            Y0_Pos += g.MeasureString("X", Font_Normal).Height * 2
                        End If

                        ' The palette index advances for every row, whether it was listed or not.
                        If Number_of_Columns >= UBound(MainOptions.Color_Column_Overview) Then
                            Number_of_Columns = 0
                        Else
                            Number_of_Columns += 1
                        End If
                    Next
                Else
                    'Fehlermeldung ausgeben 
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Error_Message = "Fehler: Anzeige nicht mӧglich wegen Wӓhrungsfehler. Mindestens ein Eintrag ist in unbekannter Wӓhrung."
                        Case "English"
                            Error_Message = "Error: Chart cannot be shown due to currerncy error. At least one entry contains an unknown currency."
                        Case Else
                            Error_Message = "Fehler:Anzeige nicht mӧglich wegen Wӓhrungsfehler. Mindestens ein Eintrag ist in unbekannter Wӓhrung."
                    End Select
                    ' The black brush is reused in red for the error text; it is disposed right
                    ' after.
                    Brush_Black.Color = Drawing.Color.Red
                    g.DrawString(Error_Message, Font_Normal, Brush_Black, 10, 20)
                End If
            End If
        End If
        ' Every GDI object created here, including the Graphics from CreateGraphics, is released
        ' on every path, the error branch included.
        P_Schwarz.Dispose()
        P_Helles_Rot.Dispose()
        Font_Bold.Dispose()
        Font_Normal.Dispose()
        Brush_Black.Dispose()
        Brush.Dispose()
        g.Dispose()
    End Sub
End Class
