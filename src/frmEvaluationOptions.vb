Option Explicit On
Option Strict On

''' <summary>
''' Dialog window for setting options for the graphic presentations
''' </summary>
''' <remarks></remarks>
Public Class frmEvaluationOptions

    ' *** variables that are declared at this time, as they are needed in several Subs ***
    Private TempGraphOptions As Options                 'temporary options for graphic presentations
    ''' <summary>
    ''' Set_Language_frmEvaluationOptions sizes this array to one entry, and that single ToolTip
    ''' serves every colour button.
    ''' </summary>
    Private ttpButtons() As ToolTip                     'tooltips for buttons
    ''' <summary>
    ''' Load replaces this table with a new unnamed one. It gets one row per category in
    ''' TableCategorySum, with an empty first column so that only the cell background colour shows.
    ''' </summary>
    Private TableColorsOverview As New DataTable("ColorOverview")             'datatable for colors and categories in overview diagrams
    ''' <summary>
    ''' Determine_ColorTableComparison fills this table. Load hides its third column, so the table
    ''' must have at least three columns.
    ''' </summary>
    Private TableColorsComparison As New DataTable("ColorComparison")         'datatable for comparison diagrams

    ''' <summary>
    ''' if window is loaded...
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub frmEvaluationOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' *** variables ***
        Dim I As Integer                        'dummy variable for index
        Dim TempRow As DataRow = Nothing        'row in data table
        Dim TempColor As System.Drawing.Color   'color variable

        ' *** Set language and version ***
        Set_Language_frmEvaluationOptions()

        ' *** Make temporary options for window. Clone actual options from main options ***
        Swap_GraphicOptions(MainOptions, TempGraphOptions)

        ' *** Set graphic options on window ***
        ' *** tab page consumption/mileage ***
        picBackgrCons.BackColor = TempGraphOptions.Color_Background_Fuel
        picConsCons.BackColor = TempGraphOptions.Color_Column_FuelConsumption
        picCostsCons.BackColor = TempGraphOptions.Color_Line_FuelCost
        picMileageCons.BackColor = TempGraphOptions.Color_Column_Mileage
        ' Setting Checked raises the CheckedChanged handlers. They write the same values back into
        ' TempGraphOptions, so loading alone never counts as a change in IsChangeEvalOpt.
        chkShadowCons.Checked = TempGraphOptions.Check_Chart_3D_Fuel
        chkShowValuesCons.Checked = TempGraphOptions.Check_ShowValues_Fuel
        chkHighlightMinMaxCons.Checked = TempGraphOptions.Check_MinMaxHighlight

        ' *** tab page overview ***
        picBackgrOverv.BackColor = TempGraphOptions.Color_Background_Overview
        chkShowValuesOverv.Checked = TempGraphOptions.Check_ShowValues_Overview
        ' Both radio buttons are set explicitly. If only the column button were set to False,
        ' neither button would be checked.
        rdbColChartOverv.Checked = TempGraphOptions.Check_Column_Chart
        rdbPieChartOverv.Checked = Not rdbColChartOverv.Checked
        chk3DPieOverv.Checked = TempGraphOptions.Check_Chart_3D

        ' *** pre-format data table for colors and categories ***
        TableColorsOverview = New DataTable
        ' *** Determine there respective language settings ***
        Select Case MainOptions.Language
            ' Any language other than "English" gets German headers. The Case Else branch must
            ' stay in step with the Deutsch branch.
            Case "Deutsch"      'set German style
                TableColorsOverview.Columns.Add("Farbe")
                TableColorsOverview.Columns.Add("Kategorie")
            Case "English"      'set English style
                TableColorsOverview.Columns.Add("Color")
                TableColorsOverview.Columns.Add("Category")
            Case Else           'set German as standard
                TableColorsOverview.Columns.Add("Farbe")
                TableColorsOverview.Columns.Add("Kategorie")
        End Select

        ' *** add categories and colors ***
        If Not IsNothing(TableCategorySum) And Not IsNothing(MainOptions.Color_Column_Overview) Then
            ' Rows are added only when both TableCategorySum and the overview colour array exist.
            ' Otherwise the grid stays empty, and ShowColors_GridView skips a grid with no rows.
            If TableCategorySum.Rows.Count > 0 Then
                For I = 0 To TableCategorySum.Rows.Count - 1   'add all colors and categories to the data table
                    TempRow = TableColorsOverview.NewRow
                    ' The colour column carries no text; ShowColors_GridView shows the colour as
                    ' the cell background.
                    TempRow(0) = ""
                    ' Only the first column of TableCategorySum is read, as the category text.
                    TempRow(1) = TableCategorySum.Rows(I).Item(0)
                    TableColorsOverview.Rows.Add(TempRow)       'add new row to datatable
                Next
            End If
        End If
        ' The grid is bound after the rows are filled. The Select above always adds exactly two
        ' columns, so Columns(0) and Columns(1) exist below.
        dgvColOverv.DataSource = TableColorsOverview

        ' *** Set properties ***
        dgvColOverv.Columns(0).Width = CInt(DefaultWidthColorCons)
        dgvColOverv.Columns(1).Width = CInt(DefaultWidthCategCons)
        dgvColOverv.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvColOverv.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        ' Both grids share cmnHeaderCons, and its reset item restores the widths of both grids at
        ' once.
        dgvColOverv.Columns(0).HeaderCell.ContextMenuStrip = cmnHeaderCons
        dgvColOverv.Columns(1).HeaderCell.ContextMenuStrip = cmnHeaderCons

        ' *** tab page comparison ***
        picBackgrComp.BackColor = TempGraphOptions.Color_Background_Comparison
        chkShowValuesComp.Checked = TempGraphOptions.Check_ShowValues_Comparison
        chk3DComp.Checked = TempGraphOptions.Check_3D_Comparison
        chkShowCategComp.Checked = TempGraphOptions.Check_DivideCosts_Comparison
        ' Setting Checked to its current value raises no CheckedChanged event. This call makes
        ' sure the comparison grid and its button match the checkbox even when the value is
        ' unchanged.
        Call chkShowCategComp_CheckedChanged(sender, e)
        chkShowMinMaxComp.Checked = TempGraphOptions.Check_ShowMinMax_Comparison

        ' *** Determine color table for comparison diagrams ***
        Determine_ColorTableComparison(TableColorsComparison)
        ' The binding makes the third column of TableColorsComparison available, which the next
        ' line hides.
        dgvColorComparison.DataSource = TableColorsComparison

        ' *** Set properties ***
        dgvColorComparison.Columns(2).Visible = False
        dgvColorComparison.Columns(0).Width = CInt(DefaultWidthColorComparison)
        dgvColorComparison.Columns(1).Width = CInt(DefaultWidthCategComparison)
        dgvColorComparison.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvColorComparison.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvColorComparison.Columns(0).HeaderCell.ContextMenuStrip = cmnHeaderCons
        dgvColorComparison.Columns(1).HeaderCell.ContextMenuStrip = cmnHeaderCons

        ' *** Set printing options ***
        rdbPrintNormal.Checked = TempGraphOptions.Check_PrintNormal
        ' This keeps exactly one print option checked. Each CheckedChanged here also redraws the
        ' preview.
        rdbPrintMaximum.Checked = Not TempGraphOptions.Check_PrintNormal

        ' Colours are applied only after both grids are bound. The version call that follows must
        ' stay last, because in the demo version it disables controls that
        ' chkShowCategComp_CheckedChanged has just enabled.
        Call tabEvalOptions_SelectedIndexChanged(sender, e)

        ' *** Set to DemoVersion, if program runs in demo version ***
        Call Set_Version_frmEvaluationOptions()

    End Sub

    ''' <summary>
    ''' if selected index of the tabs was changed...
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub tabEvalOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabEvalOptions.SelectedIndexChanged
        ' *** Show colors in grid view ***
        Call ShowColors_GridView(dgvColOverv, TempGraphOptions.Color_Column_Overview)
        ' The comparison grid is coloured from Color_Column_Overview, not from
        ' Color_Column_Comparison, so both grids show the same palette. Colours are reapplied on
        ' every tab switch as well as once from Load.
        Call ShowColors_GridView(dgvColorComparison, TempGraphOptions.Color_Column_Overview)

    End Sub

    ''' <summary>
    ''' canceled working with options.
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' *** cancel working with options ***
        Me.Close()
    End Sub

    ''' <summary>
    ''' okay button clicked. Save graphic options, if changes occured
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' *** variables ***
        Dim SaveChanges As MsgBoxResult = CType(0, MsgBoxResult)      'if changes in options occured...

        ' *** Check, if changes were made in options ***
        If IsChangeEvalOpt() Then
            ' An unknown language falls back to the German question.
            Select Case MainOptions.Language
                Case "Deutsch"
                    SaveChanges = MsgBox("Mӧchten Sie die Ӓnderungen speichern?", MsgBoxStyle.YesNo, MsgTitle)
                Case "English"
                    SaveChanges = MsgBox("Do you want to save the changes?", MsgBoxStyle.YesNo, MsgTitle)
                Case Else
                    SaveChanges = MsgBox("Mӧchten Sie die Ӓnderungen speichern?", MsgBoxStyle.YesNo, MsgTitle)
            End Select

            ' Answering No leaves the dialog open with the edits still in TempGraphOptions. Only
            ' Cancel, or closing the window, discards them. On Yes, the temporary options are
            ' copied into MainOptions before the window closes.
            If SaveChanges = MsgBoxResult.Yes Then
                ' *** save settings ***
                Swap_GraphicOptions(TempGraphOptions, MainOptions)
                Me.Close()
            End If
        Else
            ' no changes ocurred, simply close the window
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' background color for consumption and mileage diagrams selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnBackgrCons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackgrCons.Click
        ' *** Set current color as the dialog color ***
        Me.cdlEvalOptions.Color = picBackgrCons.BackColor
        ' *** If Ok button was clicked, then set formular color accordingly ***
        If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Colour buttons change only TempGraphOptions and the preview box. MainOptions changes
            ' only in btnOK_Click.
            TempGraphOptions.Color_Background_Fuel = cdlEvalOptions.Color
            picBackgrCons.BackColor = TempGraphOptions.Color_Background_Fuel
        End If
    End Sub

    ''' <summary>
    ''' column color of consumption selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnConsCons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsCons.Click
        ' *** Set current color as the dialog color ***
        Me.cdlEvalOptions.Color = picConsCons.BackColor
        ' *** If Ok button was clicked, then set formular color accordingly ***
        If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TempGraphOptions.Color_Column_FuelConsumption = cdlEvalOptions.Color
            picConsCons.BackColor = TempGraphOptions.Color_Column_FuelConsumption
        End If
    End Sub

    ''' <summary>
    ''' line color of costs selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnCostsCons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCostsCons.Click
        ' *** Set current color as the dialog color ***
        Me.cdlEvalOptions.Color = picCostsCons.BackColor
        ' *** If Ok button was clicked, then set formular color accordingly ***
        If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TempGraphOptions.Color_Line_FuelCost = cdlEvalOptions.Color
            picCostsCons.BackColor = TempGraphOptions.Color_Line_FuelCost
        End If
    End Sub

    ''' <summary>
    ''' column color of mileage selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnMileageCons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMileageCons.Click
        ' *** Set current color as the dialog color ***
        Me.cdlEvalOptions.Color = picMileageCons.BackColor
        ' *** If Ok button was clicked, then set formular color accordingly ***
        If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TempGraphOptions.Color_Column_Mileage = cdlEvalOptions.Color
            picMileageCons.BackColor = TempGraphOptions.Color_Column_Mileage
        End If
    End Sub

    ''' <summary>
    ''' show 3d effect was (de-)selected for the consumption and mileage diagrams
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chkShadowCons_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShadowCons.CheckedChanged
        ' *** set all graphic options for consumption and mileage on 3D ***
        TempGraphOptions.Check_Chart_3D_Fuel = chkShadowCons.Checked

    End Sub

    ''' <summary>
    ''' show values was (de-)selected for the consumption and mileage diagrams
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chkShowValuesCons_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowValuesCons.CheckedChanged
        ' *** set show values for all graphic options in consumption and mileage to Chechstate of checkbox ***
        TempGraphOptions.Check_ShowValues_Fuel = chkShowValuesCons.Checked

    End Sub

    ''' <summary>
    ''' doubleclick on background picturebox selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub picBackgrCons_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackgrCons.DoubleClick
        ' *** Call background button load event ***
        btnBackgrCons_Click(sender, e)
    End Sub

    ''' <summary>
    ''' doubleclick on consumption column picturebox selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub picConsCons_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picConsCons.DoubleClick
        ' *** Call consumption column button load event ***
        btnConsCons_Click(sender, e)
    End Sub

    ''' <summary>
    ''' doubleclick on costs line picturebox selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub picCostsCons_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCostsCons.DoubleClick
        ' *** Call costs line button load event ***
        btnCostsCons_Click(sender, e)
    End Sub

    ''' <summary>
    ''' doubleclick on mileage columnpicturebox selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub picMileageCons_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMileageCons.DoubleClick
        ' *** Call mileage column button load event ***
        btnMileageCons_Click(sender, e)
    End Sub

    ''' <summary>
    ''' show min. / max. value (de-)selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chkHighlightMinMaxCons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHighlightMinMaxCons.CheckedChanged
        ' *** set minmax option, if checked ***
        TempGraphOptions.Check_MinMaxHighlight = chkHighlightMinMaxCons.Checked
    End Sub

    ''' <summary>
    ''' background color of overview clicked
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnBackgrOverv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackgrOverv.Click
        ' *** Set current color as the dialog color ***
        Me.cdlEvalOptions.Color = picBackgrOverv.BackColor
        ' *** If Ok button was clicked, then set formular color accordingly ***
        If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TempGraphOptions.Color_Background_Overview = cdlEvalOptions.Color
            picBackgrOverv.BackColor = TempGraphOptions.Color_Background_Overview
        End If
    End Sub

    ''' <summary>
    ''' button for changing color of column clicked
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnColOverv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColOverv.Click
        ' *** if selected row is valid ***
        If SelIdx_ColorOverview(TempGraphOptions.Color_Column_Overview, dgvColOverv) > -1 Then
            ' *** Set current color as the dialog color ***
            Me.cdlEvalOptions.Color = TempGraphOptions.Color_Column_Overview(SelIdx_ColorOverview(TempGraphOptions.Color_Column_Overview, dgvColOverv))
            ' *** If Ok button was clicked, then set formular color accordingly ***
            If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TempGraphOptions.Color_Column_Overview(SelIdx_ColorOverview(TempGraphOptions.Color_Column_Overview, dgvColOverv)) = cdlEvalOptions.Color
            End If
        End If

        ' *** Show colors in grid view ***
        Call ShowColors_GridView(dgvColOverv, TempGraphOptions.Color_Column_Overview)
        ' Both grids are refreshed because they show the same Color_Column_Overview array. This
        ' runs even when no row is selected or the colour dialog was cancelled.
        Call ShowColors_GridView(dgvColorComparison, TempGraphOptions.Color_Column_Overview)
    End Sub

    ''' <summary>
    ''' doubleclick on color column in gridview selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub dgvColOverv_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvColOverv.DoubleClick
        ' *** call doubleClick effect ***
        btnColOverv_Click(sender, e)
    End Sub

    ''' <summary>
    ''' doubleclick on picturebox for background of overview selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub picBackgrOverv_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackgrOverv.DoubleClick
        ' *** Call background color button Click event ***
        Call btnBackgrOverv_Click(sender, e)
    End Sub

    ''' <summary>
    ''' show values selected for overview
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chkShowValuesOverv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowValuesOverv.CheckedChanged
        ' *** set show values option for overview ***
        TempGraphOptions.Check_ShowValues_Overview = chkShowValuesOverv.Checked

    End Sub

    ''' <summary>
    ''' column chart was checked in group frame
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub rdbColChartOverv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbColChartOverv.CheckedChanged
        ' *** set column chart ***
        TempGraphOptions.Check_Column_Chart = rdbColChartOverv.Checked
    End Sub

    ''' <summary>
    ''' pie chart was checked in group frame
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub rdbPieChartOverv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbPieChartOverv.CheckedChanged
        ' *** set pie chart ***
        TempGraphOptions.Check_Column_Chart = rdbColChartOverv.Checked
    End Sub

    ''' <summary>
    ''' 3d effect for pie chart clicked
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chk3DPieOverv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk3DPieOverv.CheckedChanged
        ' *** set 3D effect ***
        TempGraphOptions.Check_Chart_3D = chk3DPieOverv.Checked
    End Sub

    ''' <summary>
    ''' resets the column width in the gridview for colour selection
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub cmnResetColWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnResetColWidth.Click
        ' *** Default width for grid views ***
        dgvColOverv.Columns(0).Width = CInt(DefaultWidthColorCons)
        ' These are the same defaults Load applies. Both grids are reset whichever header opened
        ' the menu.
        dgvColOverv.Columns(1).Width = CInt(DefaultWidthCategCons)
        dgvColorComparison.Columns(0).Width = CInt(DefaultWidthColorComparison)
        dgvColorComparison.Columns(1).Width = CInt(DefaultWidthCategComparison)
    End Sub

    ''' <summary>
    ''' background color of comparison clicked
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnBackgrComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackgrComp.Click
        ' *** Set current color as the dialog color ***
        Me.cdlEvalOptions.Color = picBackgrComp.BackColor
        ' *** If Ok button was clicked, then set formular color accordingly ***
        If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TempGraphOptions.Color_Background_Comparison = cdlEvalOptions.Color
            picBackgrComp.BackColor = TempGraphOptions.Color_Background_Comparison
        End If
    End Sub

    ''' <summary>
    ''' doubleclick on picturebox for background of comparison selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub picBackgrComp_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackgrComp.DoubleClick
        ' *** Call background color button Click event ***
        btnBackgrComp_Click(sender, e)
    End Sub

    ''' <summary>
    ''' show values for comparison was clicked
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chkShowValuesComp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowValuesComp.CheckedChanged
        ' *** set value to TRUE, if checked ***
        TempGraphOptions.Check_ShowValues_Comparison = chkShowValuesComp.Checked
    End Sub

    ''' <summary>
    ''' 3d effect for comparison chart clicked
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chk3DComp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk3DComp.CheckedChanged
        ' *** set 3D effect, if clicked ***
        TempGraphOptions.Check_3D_Comparison = chk3DComp.Checked
    End Sub

    ''' <summary>
    ''' eabled or disable options for categories, if selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chkShowCategComp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCategComp.CheckedChanged
        ' *** set option, if checked ***
        TempGraphOptions.Check_DivideCosts_Comparison = chkShowCategComp.Checked
        ' *** enable or disable dgv ***
        dgvColorComparison.Enabled = chkShowCategComp.Checked
        ' The comparison grid and its colour button can be used only while costs are split into
        ' categories. In the demo version, Set_Version_frmEvaluationOptions disables them again
        ' after Load.
        btnColComparison.Enabled = chkShowCategComp.Checked
    End Sub

    ''' <summary>
    ''' selecting color for comparison column
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnColComparison_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColComparison.Click
        ' *** if selected row is valid ***
        If SelIdx_ColorOverview(TempGraphOptions.Color_Column_Overview, dgvColorComparison) > -1 Then
            ' *** Set current color as the dialog color ***
            Me.cdlEvalOptions.Color = TempGraphOptions.Color_Column_Overview(SelIdx_ColorOverview(TempGraphOptions.Color_Column_Overview, dgvColorComparison))
            ' *** If Ok button was clicked, then set formular color accordingly ***
            If cdlEvalOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The comparison grid edits the shared Color_Column_Overview array, so a change
                ' here also shows in the overview grid after the refresh below.
                TempGraphOptions.Color_Column_Overview(SelIdx_ColorOverview(TempGraphOptions.Color_Column_Overview, dgvColorComparison)) = cdlEvalOptions.Color
            End If
        End If

        ' *** Show colors in grid view ***
        Call ShowColors_GridView(dgvColOverv, TempGraphOptions.Color_Column_Overview)
        Call ShowColors_GridView(dgvColorComparison, TempGraphOptions.Color_Column_Overview)

    End Sub

    ''' <summary>
    ''' column color double click calls color selection. simulation button click
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub dgvColorComparison_DoubleClick(sender As Object, e As System.EventArgs) Handles dgvColorComparison.DoubleClick
        ' *** call doubleClick effect ***
        btnColComparison_Click(sender, e)
    End Sub

    ''' <summary>
    ''' show min. / max. values selected for comparison
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub chkShowMinMaxComp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowMinMaxComp.CheckedChanged
        ' *** set TRUE, if checked ***
        TempGraphOptions.Check_ShowMinMax_Comparison = chkShowMinMaxComp.Checked
    End Sub

    ''' <summary>
    ''' normal printing selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub rdbPrintNormal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbPrintNormal.CheckedChanged
        ' *** set normal printing as option ***
        TempGraphOptions.Check_PrintNormal = rdbPrintNormal.Checked
        ' *** Draw preview ***
        Call Draw_PreviewPrint()
    End Sub

    ''' <summary>
    ''' maximum printing selected
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub rdbPrintMaximum_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbPrintMaximum.CheckedChanged
        ' *** set normal printing as option ***
        TempGraphOptions.Check_PrintNormal = rdbPrintNormal.Checked
        ' *** Draw preview ***
        Call Draw_PreviewPrint()
    End Sub

    ''' <summary>
    ''' print panel was painted
    ''' </summary>
    ''' <param name="sender">sender of event</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub tabPrint_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles tabPrint.Paint
        ' *** draw preview print ***
        Call Draw_PreviewPrint()
    End Sub

    ''' <summary>
    ''' set language
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Set_Language_frmEvaluationOptions()
        ' *** variables ***
        Dim I As Integer      'dummy variable for index

        ' *** Redim array for tooltips ***
        ReDim ttpButtons(0)

        ' *** Make new tooltips in array ***
        For I = 0 To UBound(ttpButtons)
            ' With ReDim ttpButtons(0) this loop runs once. A new ToolTip is created each time
            ' this method runs.
            ttpButtons(I) = New ToolTip
            ttpButtons(I).IsBalloon = True
        Next

        ' *** Set language settings ***
        Select Case MainOptions.Language
            Case "Deutsch"                  'strings for German settings
                ttpButtons(0).SetToolTip(Me.btnBackgrCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnConsCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnCostsCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnMileageCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnBackgrOverv, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnColOverv, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnBackgrComp, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnColComparison, "Farbe auswӓhlen...")
                ' These texts replace the designer texts, so only the strings set here are visible
                ' after Load.
                Me.Text = "Grafikoptionen"
                Me.btnCancel.Text = "Abbrechen"
                Me.tabConsumption.Text = "Verbrauch / Fahrtstrecke"
                Me.lblBackgrCons.Text = "Hintergrund"
                Me.lblFuelCons.Text = "Kraftstoffverbrauch"
                Me.lblCostsCons.Text = "Kraftstoffkosten"
                Me.lblMileageCons.Text = "Fahrtstrecke"
                Me.chkShowValuesCons.Text = "Werte anzeigen..."
                Me.chkHighlightMinMaxCons.Text = "Min. / Max. markieren..."
                Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                Me.tabOverview.Text = "Übersicht"
                Me.lblBackgrOverv.Text = "Hintergrund"
                Me.lblCategOverv.Text = "Kategorien..."
                Me.chkShowValuesOverv.Text = "Werte anzeigen..."
                Me.rdbColChartOverv.Text = "Sӓulendiagramm"
                Me.rdbPieChartOverv.Text = "Tortendiagramm"
                Me.tabComparison.Text = "Vergleich"
                Me.lblBackgrComp.Text = "Hintergrund"
                Me.chkShowValuesComp.Text = "Werte anzeigen..."
                Me.chkShowCategComp.Text = "Kosten in Kategorien aufteilen"
                Me.chkShowMinMaxComp.Text = "Min. / Max. anzeigen..."
                Me.tabPrint.Text = "Drucken"
                Me.rdbPrintNormal.Text = "Normal..."
                Me.rdbPrintMaximum.Text = "Maximal...(Querformat)"

            Case "English"                  'strings for English settings
                ttpButtons(0).SetToolTip(Me.btnBackgrCons, "Select color...")
                ttpButtons(0).SetToolTip(Me.btnConsCons, "Select color...")
                ttpButtons(0).SetToolTip(Me.btnCostsCons, "Select color...")
                ttpButtons(0).SetToolTip(Me.btnMileageCons, "Select color...")
                ttpButtons(0).SetToolTip(Me.btnBackgrOverv, "Select color...")
                ttpButtons(0).SetToolTip(Me.btnColOverv, "Select color...")
                ttpButtons(0).SetToolTip(Me.btnBackgrComp, "Select color...")
                ttpButtons(0).SetToolTip(Me.btnColComparison, "Select color...")
                Me.Text = "Graphic options"
                Me.btnCancel.Text = "Cancel"
                Me.tabConsumption.Text = "Consumption / Mileage"
                Me.lblBackgrCons.Text = "Background"
                Me.lblFuelCons.Text = "Fuel consumption"
                Me.lblCostsCons.Text = "Fuel costs"
                Me.lblMileageCons.Text = "Mileage"
                Me.chkShowValuesCons.Text = "Show values..."
                Me.chkHighlightMinMaxCons.Text = "Highlight min. / max..."
                Me.cmnResetColWidth.Text = "Reset column width..."
                Me.tabOverview.Text = "Overview"
                Me.lblBackgrOverv.Text = "Background"
                Me.lblCategOverv.Text = "Categories..."
                Me.chkShowValuesOverv.Text = "Show values..."
                Me.rdbColChartOverv.Text = "Column chart"
                Me.rdbPieChartOverv.Text = "Pie chart"
                Me.tabComparison.Text = "Comparison"
                Me.lblBackgrComp.Text = "Background"
                Me.chkShowValuesComp.Text = "Show values..."
                Me.chkShowCategComp.Text = "Break down costs into categories"
                Me.chkShowMinMaxComp.Text = "Show min. / max..."
                Me.tabPrint.Text = "Print"
                Me.rdbPrintNormal.Text = "Regular..."
                Me.rdbPrintMaximum.Text = "Maximum...(Landscape)"

            ' Any language other than Deutsch or English falls back to German. Keep this branch
            ' identical to the Deutsch branch.
            Case Else                   'strings for German settings
                ttpButtons(0).SetToolTip(Me.btnBackgrCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnConsCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnCostsCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnMileageCons, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnBackgrOverv, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnColOverv, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnBackgrComp, "Farbe auswӓhlen...")
                ttpButtons(0).SetToolTip(Me.btnColComparison, "Farbe auswӓhlen...")
                Me.Text = "Grafikoptionen"
                Me.btnCancel.Text = "Abbrechen"
                Me.tabConsumption.Text = "Verbrauch / Fahrtstrecke"
                Me.lblBackgrCons.Text = "Hintergrund"
                Me.lblFuelCons.Text = "Kraftstoffverbrauch"
                Me.lblCostsCons.Text = "Kraftstoffkosten"
                Me.lblMileageCons.Text = "Fahrtstrecke"
                Me.chkShowValuesCons.Text = "Werte anzeigen..."
                Me.chkHighlightMinMaxCons.Text = "Min. / Max. markieren..."
                Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                Me.tabOverview.Text = "Übersicht"
                Me.lblBackgrOverv.Text = "Hintergrund"
                Me.lblCategOverv.Text = "Kategorien..."
                Me.chkShowValuesOverv.Text = "Werte anzeigen..."
                Me.rdbColChartOverv.Text = "Sӓulendiagramm"
                Me.rdbPieChartOverv.Text = "Tortendiagramm"
                Me.tabComparison.Text = "Vergleich"
                Me.lblBackgrComp.Text = "Hintergrund"
                Me.chkShowValuesComp.Text = "Werte anzeigen..."
                Me.chkShowCategComp.Text = "Kosten in Kategorien aufteilen"
                Me.chkShowMinMaxComp.Text = "Min. / Max. anzeigen..."
                Me.tabPrint.Text = "Drucken"
                Me.rdbPrintNormal.Text = "Normal..."
                Me.rdbPrintMaximum.Text = "Maximal...(Querformat)"


        End Select

    End Sub

    ''' <summary>
    ''' Get options into new options, e.g. into MainOptions or new working options
    ''' </summary>
    ''' <param name="SourceOpt">Options to be stored</param>
    ''' <param name="TargetOpt">Options into which they are to be stored</param>
    ''' <remarks></remarks>
    Private Sub Swap_GraphicOptions(ByVal SourceOpt As Options, ByRef TargetOpt As Options)
        ' *** variables ***
        Dim I As Integer    'dummy variable for index

        ' *** resize arrays ***
        ReDim TargetOpt.Color_Column_Overview(UBound(SourceOpt.Color_Column_Overview))
        ' ReDim without Preserve allocates fresh arrays, so the target never shares an array with
        ' the source. Both source arrays must exist, since UBound is taken on them.
        ReDim TargetOpt.Color_Column_Comparison(UBound(SourceOpt.Color_Column_Comparison))

        ' *** store options ***
        TargetOpt.Color_Background_Fuel = SourceOpt.Color_Background_Fuel
        TargetOpt.Color_Column_FuelConsumption = SourceOpt.Color_Column_FuelConsumption
        TargetOpt.Color_Line_FuelCost = SourceOpt.Color_Line_FuelCost
        TargetOpt.Color_Column_Mileage = SourceOpt.Color_Column_Mileage
        TargetOpt.Check_ShowValues_Fuel = SourceOpt.Check_ShowValues_Fuel
        TargetOpt.Check_Chart_3D_Fuel = SourceOpt.Check_Chart_3D_Fuel
        TargetOpt.Check_MinMaxHighlight = SourceOpt.Check_MinMaxHighlight
        TargetOpt.Check_Gridline_Fuel = SourceOpt.Check_Gridline_Fuel
        TargetOpt.Color_Background_Overview = SourceOpt.Color_Background_Overview
        ' Color is a structure, so each element is copied by value. Later edits in the target
        ' array never reach the source. Together with the fresh arrays, this is what keeps
        ' MainOptions untouched until OK.
        For I = 0 To UBound(SourceOpt.Color_Column_Overview)
            TargetOpt.Color_Column_Overview(I) = SourceOpt.Color_Column_Overview(I)
        Next
        TargetOpt.Check_ShowValues_Overview = SourceOpt.Check_ShowValues_Overview
        TargetOpt.Check_Column_Chart = SourceOpt.Check_Column_Chart
        TargetOpt.Check_Chart_3D = SourceOpt.Check_Chart_3D
        TargetOpt.Color_Background_Comparison = SourceOpt.Color_Background_Comparison
        For I = 0 To UBound(SourceOpt.Color_Column_Comparison)
            TargetOpt.Color_Column_Comparison(I) = SourceOpt.Color_Column_Comparison(I)
        Next
        TargetOpt.Check_ShowValues_Comparison = SourceOpt.Check_ShowValues_Comparison
        TargetOpt.Check_DivideCosts_Comparison = SourceOpt.Check_DivideCosts_Comparison
        TargetOpt.Check_3D_Comparison = SourceOpt.Check_3D_Comparison
        TargetOpt.Check_ShowMinMax_Comparison = SourceOpt.Check_ShowMinMax_Comparison
        TargetOpt.Check_PrintNormal = SourceOpt.Check_PrintNormal

    End Sub

    ''' <summary>
    ''' check whether changes in options were made by user
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsChangeEvalOpt() As Boolean
        ' *** dummy variables ***
        Dim I As Integer = 0            'dummy variable for index

        ' *** set start value as FALSE ***
        IsChangeEvalOpt = False

        ' ^^^ check, if Chack ChangeOccured ^^^
        ' *** performs criteria checks. Prerequisites for a change of  ***
        If TempGraphOptions.Color_Background_Fuel <> MainOptions.Color_Background_Fuel Then
            ' Each ElseIf runs only when every earlier check found no difference. The overall
            ' result is True if any compared option differs.
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Color_Column_FuelConsumption <> MainOptions.Color_Column_FuelConsumption Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Color_Line_FuelCost <> MainOptions.Color_Line_FuelCost Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Color_Column_Mileage <> MainOptions.Color_Column_Mileage Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Check_Chart_3D_Fuel <> MainOptions.Check_Chart_3D_Fuel Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Check_ShowValues_Fuel <> MainOptions.Check_ShowValues_Fuel Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Check_MinMaxHighlight <> MainOptions.Check_MinMaxHighlight Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Color_Background_Overview <> MainOptions.Color_Background_Overview Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Check_ShowValues_Overview <> MainOptions.Check_ShowValues_Overview Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Check_Column_Chart <> MainOptions.Check_Column_Chart Then
            IsChangeEvalOpt = True
        ElseIf TempGraphOptions.Check_Chart_3D <> MainOptions.Check_Chart_3D Then
            IsChangeEvalOpt = True
        Else
            ' Overview colours are compared only when both arrays exist and share the same upper
            ' bound. Swap_GraphicOptions gives the temporary array the same bound as MainOptions.
            If Not IsNothing(MainOptions.Color_Column_Overview) And Not IsNothing(TempGraphOptions.Color_Column_Overview) Then
                If UBound(MainOptions.Color_Column_Overview) = UBound(TempGraphOptions.Color_Column_Overview) Then
                    For I = 0 To UBound(MainOptions.Color_Column_Overview)
                        If MainOptions.Color_Column_Overview(I) <> TempGraphOptions.Color_Column_Overview(I) Then       'if change made...
                            IsChangeEvalOpt = True
                            ' This returns True at once; the comparison checks further down could
                            ' not change the result.
                            Exit Function
                        End If
                    Next
                End If
            End If

            ' These checks still run when all overview colours match, so a change on the
            ' comparison or print tab is also detected.
            If TempGraphOptions.Color_Background_Comparison <> MainOptions.Color_Background_Comparison Then
                IsChangeEvalOpt = True
            ElseIf TempGraphOptions.Check_ShowValues_Comparison <> MainOptions.Check_ShowValues_Comparison Then
                IsChangeEvalOpt = True
            ElseIf TempGraphOptions.Check_3D_Comparison <> MainOptions.Check_3D_Comparison Then
                IsChangeEvalOpt = True
            ElseIf TempGraphOptions.Check_DivideCosts_Comparison <> MainOptions.Check_DivideCosts_Comparison Then
                IsChangeEvalOpt = True
            ElseIf TempGraphOptions.Check_ShowMinMax_Comparison <> MainOptions.Check_ShowMinMax_Comparison Then
                IsChangeEvalOpt = True
            ElseIf TempGraphOptions.Check_PrintNormal <> MainOptions.Check_PrintNormal Then
                IsChangeEvalOpt = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Add and colour the rows for the columns which get their colour at random
    ''' </summary>
    ''' <param name="ColorDataGridView">DataGridView which is colourized</param>
    ''' <param name="Colors">array with colors which are to be shown</param>
    ''' <remarks>Colour determination as with graph function is used here </remarks>
    Private Sub ShowColors_GridView(ByRef ColorDataGridView As DataGridView, _
                                    ByVal Colors() As System.Drawing.Color)

        ' *** variables ***
        Dim ColorIdx As Integer     'dummy variable for index of colourization
        Dim I As Integer            'dummy variable for index

        ' *** show colours in datagridview ***
        If ColorDataGridView.RowCount > 0 Then
            ' Colours are applied by row position and wrap around. For example, 3 colours over 5
            ' rows give indices 0, 1, 2, 0, 1.
            ColorIdx = 0
            For I = 0 To ColorDataGridView.RowCount - 1
                ' Colors must hold at least one entry, because index 0 is read for the first row.
                ColorDataGridView.Item(0, I).Style.BackColor = Colors(ColorIdx)
                If ColorIdx >= UBound(Colors) Then
                    ColorIdx = 0
                Else
                    ColorIdx = ColorIdx + 1
                End If
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Draw preview print, when option "normal" or "maximal" clicked
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Draw_PreviewPrint()
        ' *** variables ***
        Dim ColumnIdx As Integer        'index of selected column
        Dim LineSeparation As Single    'separation between midpont of two text lines
        Dim TempBrush As SolidBrush     'temporary color brush
        Dim TempBrushGray As SolidBrush 'temporary gray brush
        Dim TempFont As Font            'temporary font
        Dim TempFontBold As Font        'temporary bold font
        Dim TempRect As Rectangle       'temporary rectangle
        Dim TempRectLand As Rectangle   'temporary rectangle
        Dim TempGraph As Graphics       'temporary graphics variable
        Dim OverviewTitle As String     'title of overview diagramm
        Dim pWidth As Single       'printable width
        Dim pHeight As Single       'printable height
        Dim TempPen As Pen              'temporary pen
        Dim TempStrXStart As Single     'x-coordinate of string
        Dim TempStrYStart As Single     'y-coordinate of string
        Dim I As Integer                'dummy variable
        Dim TempRectLandLeft As Rectangle   'temporary rectangle for rotated rectangle
        Dim TempRectLandTop As Rectangle   'temporary rectangle for rotated rectangle

        pWidth = CSng(picPrintPreview.Width * 0.8)
        ' The page is 80 % of the box width with a letter aspect ratio of 8.5 to 11. With the
        ' designer box of 118 × 156, pWidth = 94.4 and pHeight ≈ 122.2, and the page rectangle
        ' becomes left 12, top 17, 94 × 122.
        pHeight = CSng(pWidth / 8.5 * 11)

        ' *** variable setup ***
        OverviewTitle = "Evaluation...Overview...Dodge...(01/03/2014 - 31/03/2014)"

        ' *** set initial values ***
        ColumnIdx = 0
        LineSeparation = 0

        ' *** setup page borders and objects that are to be drawn ***
        ' define portrait and landscape styles
        TempRect = New Rectangle(CInt(picPrintPreview.Width * 0.1), CInt(picPrintPreview.Height / 2 - pHeight / 2), _
                                 CInt(pWidth), CInt(pHeight))
        ' The portrait chart sits 10 in and 20 down from the page corner and keeps a 378 to 736
        ' aspect ratio. For the 118 × 156 box it is left 22, top 37, 74 × 38.
        TempRectLand = New Rectangle(TempRect.Left + 10, TempRect.Top + 20, _
                                     CInt(pWidth - 20), CInt((pWidth - 20) * 378 / 736))
        TempRectLandTop = New Rectangle
        ' This rectangle is given in rotated coordinates. After RotateTransform(90) a world point
        ' (x, y) appears at device (−y, x), so its top must be negative. For the 118 × 156 box it
        ' is left 37, top −96, 92 × 74, which lands on device x 22 to 96 and y 37 to 129, inside
        ' the page.
        TempRectLandLeft = New Rectangle(TempRect.Top + 20, _
                                         CInt((-1 * (TempRect.Left + pWidth + 10)) + 20), _
                                         CInt(pHeight - 20 - 10), _
                                         CInt(pWidth - 20))
        ' *** define colors, fonts and grafic devices ***
        TempPen = New Pen(Color.Black, 0.1)
        ' The tiny font sizes keep the sample text to the scale of the miniature page.
        TempFont = New Font("Microsoft Sans Serif", 1.5)
        TempFontBold = New Font("Microsoft Sans Serif", 1.5, FontStyle.Bold)
        TempBrush = New SolidBrush(Color.Black)
        TempBrushGray = New SolidBrush(Color.Gray)
        ' Drawing made through CreateGraphics is not kept by the control, so the preview is
        ' redrawn from the paint handlers. A new Graphics object is created on each call, so the
        ' rotation below does not pile up across redraws.
        TempGraph = picPrintPreview.CreateGraphics

        ' *** draw shadow, paper and white spot and header line of the document ***
        TempGraph.FillRectangle(Brushes.Black, TempRect.Left + 4, TempRect.Top + 4, TempRect.Width, TempRect.Height)
        ' The black rectangle offset by 4 is drawn first, so the white page covers it and leaves a
        ' shadow only along the right and bottom edges.
        TempGraph.FillRectangle(Brushes.White, TempRect)
        TempGraph.DrawRectangle(TempPen, TempRect)
        TempGraph.FillRectangle(Brushes.Gray, CSng(TempRect.Left + 10), CSng(TempRect.Top + 10), _
                                    CSng(pWidth - 20), 6)
        TempGraph.DrawRectangle(TempPen, CSng(TempRect.Left + 10), CSng(TempRect.Top + 10), _
                                    CSng(pWidth - 20), 6)
        ' The header bar is 6 high and starts 10 below the page top. Centring the title on Top +
        ' 13 puts it in the middle of the bar.
        TempGraph.DrawString(OverviewTitle, TempFontBold, TempBrush, _
                                 TempRect.Left + pWidth / 2 - TempGraph.MeasureString(OverviewTitle, TempFontBold).Width / 2, _
                                 TempRect.Top + 13 - TempGraph.MeasureString("X", TempFontBold).Height / 2)

        ' *** Draw normal or landscape page ***
        If TempGraphOptions.Check_PrintNormal Then      'if portrait style
            TempRectLand = TempRectLand
        Else                                            'if landscape style
            ' Only the chart area is rotated. The page, the header bar and the title above are
            ' always drawn upright.
            TempGraph.RotateTransform(90)
            TempRectLand = TempRectLandLeft
        End If

        ' *** draw diagram title ***
        TempGraph.DrawRectangle(TempPen, TempRectLand)
        TempGraph.DrawString("Overview of all expenses (01/03/2014-31/03/2014)", TempFont, TempBrush, _
                             CSng(TempRectLand.Left + 5), CSng(TempRectLand.Top + 1))

        ' *** draw axes of coordinate system ***
        TempGraph.DrawLine(TempPen, CSng(TempRectLand.Left + 5), CSng(TempRectLand.Top + TempRectLand.Height * 0.9), _
                           CSng(TempRectLand.Left + 5), CSng(TempRectLand.Top + TempRectLand.Height * 0.1))
        TempGraph.DrawLine(TempPen, CSng(TempRectLand.Left + 5), CSng(TempRectLand.Top + TempRectLand.Height * 0.9), _
                           CSng(TempRectLand.Left + TempRectLand.Width * 0.7), CSng(TempRectLand.Top + TempRectLand.Height * 0.9))

        ' *** define column width and separation ***
        LineSeparation = CSng((TempRectLand.Width * 0.7 - 5) / 8)

        ' *** initialize start points of each line ***
        TempStrXStart = CSng(TempRectLand.Left + 5 + LineSeparation / 2)
        ' Five columns each one LineSeparation wide, stepping 1.5 × LineSeparation, end at 7.5
        ' separations from the axis start. Dividing the 70 % axis length by 8 leaves a
        ' half-separation gap at the end. For the portrait numbers: (74 × 0.7 − 5) / 8 ≈ 5.85.
        TempStrYStart = CSng(TempRectLand.Top + TempRectLand.Height * 0.1)

        ' *** proceed for all columns and legend lines ***
        For I = 0 To 4
            ' *** draw columns for first 5 columns ***
            TempBrushGray.Color = MainOptions.Color_Column_Overview(ColumnIdx)
            ' The preview reads the saved MainOptions colours, not TempGraphOptions, so column
            ' colour edits in this dialog do not appear here. The array must hold at least five
            ' entries for this loop.
            TempGraph.FillRectangle(TempBrushGray, CSng(TempStrXStart), CSng(TempStrYStart), _
                                         LineSeparation, CSng(TempRectLand.Top + TempRectLand.Height * 0.9 - TempStrYStart))
            TempGraph.DrawRectangle(TempPen, CSng(TempStrXStart), CSng(TempStrYStart), _
                                         LineSeparation, CSng(TempRectLand.Top + TempRectLand.Height * 0.9 - TempStrYStart))

            ' ^^^ draw the remaining legend lines described in the coordinate system ^^^
            TempGraph.FillRectangle(TempBrushGray, CSng(TempRectLand.Left + TempRectLand.Width * 0.7), _
                                        CSng((TempRectLand.Top + TempRectLand.Height * 0.1) + I * 4), _
                                        5, 3)
            TempGraph.DrawString("Expense 1", TempFont, TempBrush, _
                                     CSng(TempRectLand.Left + TempRectLand.Width * 0.7 + 7), _
                                     CSng(TempRectLand.Top + TempRectLand.Height * 0.1 + I * 4))

            ' *** increment of total separation ***
            If TempGraphOptions.Check_PrintNormal Then      'if portrait style
                ' Both branches move the column top towards the axis, so each column is shorter
                ' than the one before. In portrait y is positive and grows by 10 %, for example
                ' 40.8 → 44.9 → 49.4. In landscape y is negative, for example −88.6 → −79.7, so
                ' shrinking its magnitude also moves it towards the axis.
                TempStrYStart = CSng(TempStrYStart + TempStrYStart * 0.1)
            Else                                            'if landscape style
                TempStrYStart = CSng(TempStrYStart - TempStrYStart * 0.1)
            End If
            ' A step of 1.5 separations leaves a half-column gap between neighbouring columns.
            TempStrXStart = CSng(TempStrXStart + 1.5 * LineSeparation)

            ColumnIdx = ColumnIdx + 1
        Next

        ' *** release graphic devices ***
        TempGraph.Dispose()
        TempPen.Dispose()
        TempFont.Dispose()
        TempFontBold.Dispose()
        TempBrush.Dispose()
        TempBrushGray.Dispose()

    End Sub

    ''' <summary>
    ''' Set version of the program (demo/full version) on this window 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Set_Version_frmEvaluationOptions()
        ' *** Check version and set options ***
        If MainOptions.FullVersion Then             'full version
            ' The full version enables every comparison and print control, except that the
            ' comparison grid and its button follow the category checkbox. Controls disabled in
            ' the demo version keep the values Load put into them, so those options pass through
            ' unchanged.
            lblBackgrComp.Enabled = True
            picBackgrComp.Enabled = True
            btnBackgrComp.Enabled = True
            chkShowCategComp.Enabled = True
            dgvColorComparison.Enabled = chkShowCategComp.Checked
            btnColComparison.Enabled = chkShowCategComp.Checked
            chk3DComp.Enabled = True
            chkShowMinMaxComp.Enabled = True
            chkShowValuesComp.Enabled = True
            rdbPrintNormal.Enabled = True
            rdbPrintMaximum.Enabled = True
            picPrintPreview.Enabled = True
        Else                                'Demo Version
            lblBackgrComp.Enabled = False
            picBackgrComp.Enabled = False
            btnBackgrComp.Enabled = False
            chkShowCategComp.Enabled = False
            dgvColorComparison.Enabled = False
            btnColComparison.Enabled = False
            chk3DComp.Enabled = False
            chkShowMinMaxComp.Enabled = False
            chkShowValuesComp.Enabled = False
            rdbPrintNormal.Enabled = False
            rdbPrintMaximum.Enabled = False
            picPrintPreview.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Every repaint of the form redraws the print preview, because drawing made through
    ''' CreateGraphics is lost when the picture box repaints.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        Call Draw_PreviewPrint()

    End Sub

End Class
