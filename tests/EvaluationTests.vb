' The evaluation window's jobs, each through the real frmMain opening the real frmEvaluation
' (OpenEvaluationWindow) on two vehicles made in Options and fills entered in the main window.
Public Class EvaluationTests
    Implements IDisposable

    ''' <summary>Each full-version test takes that path; the program's free version comes back after it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the class instance after each test, so the shared option goes back off
        ' even when a full-version test fails part-way.
        MainOptions.FullVersion = False
    End Sub

    ''' <summary>Adds vehicles (name, mileage pairs) in Options' vehicles tab, as the main window's "New..." opens it, and a category.</summary>
    Friend Shared Sub AddVehicles(Main As frmMain, Watcher As DialogWatcher, Category As String, ParamArray NameMileage() As String)
        ' Registered before the click below, which shows Options, so the handler is waiting when
        ' it appears. NameMileage must hold name and mileage pairs: an odd count makes
        ' NameMileage(i + 1) throw IndexOutOfRangeException.
        Watcher.OnDialog(Of frmOptions)(Sub(f)
                                            For i As Integer = 0 To NameMileage.Length - 1 Step 2
                                                f.txtNewVehName.Text = NameMileage(i)
                                                f.txtNewVehMil.Text = NameMileage(i + 1)
                                                f.btnNewVehAdd.PerformClick()
                                            Next
                                            ' After the watcher's tick, so it can answer the dialogs these open.
                                            f.BeginInvoke(New Action(Sub()
                                                                         ' The general tab is shown first because
                                                                         ' PerformClick acts only on a button that can be
                                                                         ' selected, and one on a hidden tab page cannot; the
                                                                         ' tests below switch tabs before their clicks for
                                                                         ' the same reason.
                                                                         f.tabOptions.SelectedTab = f.tabGeneral
                                                                         f.btnAddCateg.PerformClick()
                                                                         ' OK asks whether to save the changes; this runs
                                                                         ' posted from the dialog's own loop, so the watcher
                                                                         ' can answer that question.
                                                                         f.btnOK.PerformClick()
                                                                     End Sub))
                                        End Sub)
        ' Answers the name prompt that btnAddCateg opens, with the category name.
        Watcher.OnDialog(Of frmMiscChangeName)(Sub(f)
                                                   f.txtName.Text = Category
                                                   f.btnOK.PerformClick()
                                               End Sub)
        Main.btnNewVehicle.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Enters one cost in the main window for the chosen vehicle, as a user fills the fields and clicks Add.</summary>
    Friend Shared Sub AddEntry(Main As frmMain, Vehicle As String, Category As String, Day As Date, Km As Integer, Litres As Single, Amount As Single)
        ' Vehicle and Category are set as text, which picks the list item of that name the way
        ' typing into the box would.
        Main.cmbVehicle.Text = Vehicle
        Main.cmbCategories.Text = Category
        Main.dtpDate.Value = Day
        ' A zero Km or Litres leaves the box empty instead of writing 0, so a cost such as the
        ' insurance gets neither mileage nor fuel.
        Main.txtMileage.Text = If(Km > 0, CStr(Km), "")
        Main.txtFuelAmount.Text = If(Litres > 0, CStr(Litres), "")
        ' Every entry is marked as a full tank; the consumption figures asserted below divide each
        ' fill's litres by the distance since the vehicle's previous fill.
        Main.chkFull.Checked = True
        Main.txtAmount.Text = CStr(Amount)
        Main.btnAdd.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Golf: 10000, 10800 (48 l), 11200 (30 l) and insurance 300 in March 2024, 200 for fuel;
    ''' Polo: 20000, 20500 (35 l), 21000 (30 l), 161 for fuel.
    ''' </summary>
    Friend Shared Function StartWithTwoVehicles(Watcher As DialogWatcher) As frmMain
        Dim Main As frmMain = StartMain()
        AddVehicles(Main, Watcher, "Insurance", "Golf", "10000", "Polo", "20000")
        ' The second vehicle's entries go first, so the first vehicle is the one chosen last and
        ' the evaluations below open on it.
        AddEntry(Main, "Polo", "Fuel", #3/2/2024#, 20000, 40, 60)
        AddEntry(Main, "Polo", "Fuel", #3/9/2024#, 20500, 35, 56)
        AddEntry(Main, "Polo", "Fuel", #3/20/2024#, 21000, 30, 45)
        AddEntry(Main, "Golf", "Fuel", #3/4/2024#, 10000, 50, 80)
        AddEntry(Main, "Golf", "Fuel", #3/12/2024#, 10800, 48, 72)
        AddEntry(Main, "Golf", "Fuel", #3/25/2024#, 11200, 30, 48)
        ' With Km and Litres 0 this cost carries no mileage, so it is counted in the costs but is
        ' not among the three consumption rows.
        AddEntry(Main, "Golf", "Insurance", #3/15/2024#, 0, 0, 300)
        Return Main
    End Function

    ''' <summary>Opens the evaluation with a main window button; Check runs while it is shown, then it is closed.</summary>
    Friend Shared Sub OpenEvaluation(Watcher As DialogWatcher, Button As Button, Check As Action(Of frmEvaluation))
        ' Check runs after the watcher's tick, so the watcher can answer the dialogs it opens.
        Watcher.OnDialog(Of frmEvaluation)(Sub(f) f.BeginInvoke(New Action(Sub()
                                                                              ' Finally closes the window even when Check throws,
                                                                              ' so the click that opened it can return instead of
                                                                              ' leaving the window open.
                                                                              Try
                                                                                  Check(f)
                                                                              Finally
                                                                                  f.Close()
                                                                              End Try
                                                                          End Sub)))
        ' Returns only after the queued Check has closed the window, so whatever Check stored is
        ' ready for the asserts that follow the call.
        Button.PerformClick()
    End Sub

    ''' <summary>
    ''' Depth first: each child comes before its own descendants, and a control without children
    ''' yields an empty sequence, which ends the recursion; used to find controls in a common dialog
    ''' by type and text.
    ''' </summary>
    Friend Shared Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Reads the window's non-public TableConsumption field by reflection, one row per fill of the
    ''' shown vehicle: the asserts take column 1 as the shown mileage, 4 as l/100km, 7 as the
    ''' distance since the previous fill, and column 5 over column 2 as the price per litre.
    ''' </summary>
    Friend Shared Function Consumption(Evaluation As frmEvaluation) As DataTable
        Return DirectCast(GetType(frmEvaluation).GetField("TableConsumption", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Evaluation), DataTable)
    End Function

    <Fact>
    Public Sub FuelConsumptionChartShowsTheDefaultVehiclesFills()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithTwoVehicles(Watcher)
            Dim Title As String = "", Rows As New List(Of Object())
            OpenEvaluation(Watcher, Main.btnFuelConsumption, Sub(f)
                                                                 Title = f.Text
                                                                 Rows = Consumption(f).Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray).ToList()
                                                             End Sub)
            Assert.Contains("frmEvaluation", Watcher.Dialogs)
            Assert.StartsWith("Evaluation...fuel consumption...Golf", Title)
            ' Golf only: 48 l over 800 km = 6.00 l/100km, 30 l over 400 km = 7.50; price 72/48 = 1.50 per l.
            Assert.Equal(3, Rows.Count)
            ' The first row is 0 because that fill has no earlier one to measure from.
            Assert.Equal({0.0F, 6.0F, 7.5F}, Rows.Select(Function(r) CSng(r(4))))
            Assert.Equal(1.5F, CSng(Rows(1)(5)) / CSng(Rows(1)(2)), 3)

            ' Shown in miles, the km fills give 10800 km = 6711 mi and still 6.0 and 7.5 l/100km.
            MainOptions.UnitMileage = 1
            OpenEvaluation(Watcher, Main.btnFuelConsumption, Sub(f) Rows = Consumption(f).Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray).ToList())
            ' Reset before the asserts, so a failing assert cannot leave the shared option in
            ' miles for later tests.
            MainOptions.UnitMileage = 0
            ' The standard factor gives 10800 / 1.609344 = 6710.8, which CInt rounds to 6711.
            Assert.Equal(6711, CInt(Rows(1)(1)))
            ' The third argument is a precision: both values are rounded to one decimal before
            ' they are compared.
            Assert.Equal(6.0, CSng(Rows(1)(4)), 1)
            Assert.Equal(7.5, CSng(Rows(2)(4)), 1)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CostOverviewSumsTheCategoriesInTheDefaultCurrency()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithTwoVehicles(Watcher)
            Dim Title As String = "", Sums As New List(Of String)
            OpenEvaluation(Watcher, Main.btnCostOverview, Sub(f)
                                                              Title = f.Text
                                                              ' TableCategorySum is a shared table the overview
                                                              ' fills; CStr(CSng(300)) gives "300" without
                                                              ' decimals, so a row reads like "Insurance=300 EUR".
                                                              Sums = TableCategorySum.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & "=" & CStr(CSng(r(1))) & " " & CStr(r(2))).ToList()
                                                          End Sub)
            Assert.StartsWith("Evaluation...cost overview...Golf", Title)
            ' Highest first; the Polo's fuel is not in the Golf's overview.
            Assert.Equal({"Insurance=300 EUR", "Fuel=200 EUR"}, Sums)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FullVersionMileageChartShowsTheDistancesBetweenFills()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithTwoVehicles(Watcher)
            ' Switched on after the setup, so vehicles and entries are still made in the free
            ' version; Dispose switches it back off.
            MainOptions.FullVersion = True
            Dim Title As String = "", Driven As New List(Of Integer)
            OpenEvaluation(Watcher, Main.btnMileage, Sub(f)
                                                         Title = f.Text
                                                         Driven = Consumption(f).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(7))).ToList()
                                                     End Sub)
            Assert.StartsWith("Evaluation...mileage...Golf", Title)
            ' Nothing before the first fill, then 10800 − 10000 = 800 and 11200 − 10800 = 400.
            Assert.Equal({0, 800, 400}, Driven)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FullVersionComparisonShowsEachVehicleAndSelectAllTogglesThem()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithTwoVehicles(Watcher)
            MainOptions.FullVersion = True
            Dim Figures As New List(Of String), Ticks As New List(Of String), GridShown As Boolean, RowColour As Drawing.Color, GreenInChart As Boolean
            OpenEvaluation(Watcher, Main.btnComparison, Sub(f)
                                                            GridShown = f.dgvComparison.Visible
                                                            ' VehCompData is the shared list the comparison
                                                            ' fills, one item per vehicle; the invariant culture
                                                            ' makes the average read "6.75" whatever the
                                                            ' machine's decimal separator.
                                                            Figures = VehCompData.Select(Function(v) v.VehName & " " & v.FuelConsAvg.ToString("0.00", Globalization.CultureInfo.InvariantCulture) & " " & v.Costs.Sum()).ToList()
                                                            ' Records the ticks of all rows as text, here before
                                                            ' the select-all button is pressed.
                                                            Ticks.Add(String.Join(",", f.dgvComparison.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value))))
                                                            ' A double-click on the Polo's row picks its colour.
                                                            Watcher.OnCommonDialog(Sub(d)
                                                                                               f.cdlEvaluation.Color = Drawing.Color.Green
                                                                                               d.DialogResult = DialogResult.OK
                                                                                           End Sub)
                                                            ' Only the second vehicle's row stays selected, so
                                                            ' the chosen colour goes to that row.
                                                            f.dgvComparison.ClearSelection()
                                                            f.dgvComparison.Rows(1).Selected = True
                                                            ' Control.OnDoubleClick is protected, so it is
                                                            ' invoked through reflection to raise the grid's
                                                            ' DoubleClick event as a real double-click would.
                                                            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.dgvComparison, {EventArgs.Empty})
                                                            ' The handler sets the back colour of the selected
                                                            ' row's cell in column 1.
                                                            RowColour = f.dgvComparison.Item(1, 1).Style.BackColor
                                                            ' The handler itself redraws the chart (no later repaint is awaited): the Polo's column shows the new colour on the screen.
                                                            Dim Box As Drawing.Rectangle = f.picEvaluation.RectangleToScreen(f.picEvaluation.ClientRectangle)
                                                            Using Shot As New Drawing.Bitmap(Box.Width, Box.Height), g As Drawing.Graphics = Drawing.Graphics.FromImage(Shot)
                                                                g.CopyFromScreen(Box.Location, Drawing.Point.Empty, Box.Size)
                                                                ' Pixel index i maps to x = i Mod Width and y = i \
                                                                ' Width; in a 400 by 300 box, i = 401 is the pixel
                                                                ' at (1, 1). Any stops at the first exact green.
                                                                GreenInChart = Enumerable.Range(0, Box.Width * Box.Height).Any(Function(i) Shot.GetPixel(i Mod Box.Width, i \ Box.Width).ToArgb() = Drawing.Color.Green.ToArgb())
                                                            End Using
                                                            ' With every row ticked, the select-all button
                                                            ' unticks them all, giving "False,False" in the
                                                            ' second record.
                                                            f.btnCompSelect.PerformClick()
                                                            Ticks.Add(String.Join(",", f.dgvComparison.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value))))
                                                        End Sub)
            Assert.Equal(Drawing.Color.Green, RowColour)
            Assert.True(GreenInChart)
            Assert.Equal(Drawing.Color.Green, MainOptions.Color_Column_Comparison(1))
            Assert.True(GridShown)
            ' Averages of the fills: Golf (6 + 7.5) / 2, Polo (7 + 6) / 2; costs 200 + 300 and 161.
            Assert.Equal({"Golf 6.75 500", "Polo 6.50 161"}, Figures)
            Assert.Equal({"True,True", "False,False"}, Ticks)
            ' Closing writes the choice back to the vehicle list.
            Assert.All(TableVehicles.Rows.Cast(Of DataRow), Sub(r) Assert.False(CBool(r(6))))
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FullVersionPeriodChangeInTheWindowRecomputesTheChart()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithTwoVehicles(Watcher)
            ' An extra fill for the first vehicle in the previous month, 500 km before the next
            ' one, counted only when the period takes in all data.
            AddEntry(Main, "Golf", "Fuel", #2/20/2024#, 9500, 40, 64)
            Main.dtpDate.Value = #3/15/2024#
            MainOptions.FullVersion = True
            Dim Fills As New List(Of Integer), Titles As New List(Of String)
            ' Registered before the window opens, because choosing the user-defined period inside
            ' Check shows this dialog.
            Watcher.OnDialog(Of frmMiscStartEndDate)(Sub(d)
                                                         d.dtpStartDate.Value = #3/10/2024#
                                                         d.dtpEndDate.Value = #3/31/2024#
                                                         d.btnOK.PerformClick()
                                                     End Sub)
            OpenEvaluation(Watcher, Main.btnFuelConsumption, Sub(f)
                                                                 Fills.Add(Consumption(f).Rows.Count)
                                                                 ' Index 2 takes in all data: four fills, and the
                                                                 ' title spans the first and last fill dates.
                                                                 f.cmbPeriod.SelectedIndex = 2
                                                                 Fills.Add(Consumption(f).Rows.Count)
                                                                 Titles.Add(f.Text)
                                                                 ' Index 3 asks for start and end dates through the
                                                                 ' dialog answered above; only the fills at 10800 and
                                                                 ' 11200 fall between them.
                                                                 f.cmbPeriod.SelectedIndex = 3
                                                                 Fills.Add(Consumption(f).Rows.Count)
                                                                 Titles.Add(f.Text)
                                                             End Sub)
            ' The month holds 3 of the Golf's fills, all data 4, the user's 10 to 31 March 2.
            Assert.Equal({3, 4, 2}, Fills)
            Assert.EndsWith("(" & CStr(#2/20/2024#) & " - " & CStr(#3/25/2024#) & ")", Titles(0))
            Assert.EndsWith("(" & CStr(#3/10/2024#) & " - " & CStr(#3/31/2024#) & ")", Titles(1))
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SaveChartWritesAnImageOfTheChartInTheChosenFormat()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithTwoVehicles(Watcher)
            ' HomePfad ends in a slash, which is trimmed so GetDirectoryName returns the data
            ' folder's parent: the image goes next to the data, not into it.
            Dim Folder As String = Path.GetDirectoryName(HomePfad.TrimEnd("/"c)) & "/", ChartSize As Drawing.Size
            OpenEvaluation(Watcher, Main.btnCostOverview, Sub(f)
                                                              ChartSize = f.picEvaluation.Size
                                                              Watcher.OnCommonDialog(Sub(d)
                                                                                                   ' The user types the name and clicks Save.
                                                                                                   Dim Controls = AllControls(d).ToList()
                                                                                                   ' The name box is the combo box showing the offered
                                                                                                   ' name Capture.jpg; typing a name ending in .png is
                                                                                                   ' what chooses the format.
                                                                                                   Controls.OfType(Of ComboBox).First(Function(c) c.Text = "Capture.jpg").Text = Folder & "chart.png"
                                                                                                   ' The Save button is found by its caption, so this
                                                                                                   ' expects the dialog's English text.
                                                                                                   Controls.OfType(Of Button).First(Function(c) c.Text = "Save").PerformClick()
                                                                                               End Sub)
                                                              f.tabEvaluation.SelectedTab = f.tabHome
                                                              f.btnSavePic.PerformClick()
                                                          End Sub)
            Using Saved As Drawing.Image = Drawing.Image.FromFile(Folder & "chart.png")
                ' RawFormat comes from the file's content, not its extension, so this shows the
                ' bytes really are PNG.
                Assert.Equal(Drawing.Imaging.ImageFormat.Png.Guid, Saved.RawFormat.Guid)
                Assert.Equal(ChartSize, Saved.Size)
            End Using
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GraphicOptionsOkAppliesAndRedrawsCancelChangesNothing()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithTwoVehicles(Watcher)
            ' Kept so Finally can put back the two shared settings that OK in the options changes.
            Dim Was As Boolean() = {MainOptions.Check_Column_Chart, MainOptions.Check_Chart_3D}
            Try
                Dim Tabs As New List(Of Integer), AfterCancel As Boolean(), Redraws As Integer
                ' Used by both answers: notes which tab the options opened on, then picks a 2D
                ' column chart for the overview.
                Dim ColumnsIn2D As Action(Of frmEvaluationOptions) = Sub(o)
                                                                         Tabs.Add(o.tabEvalOptions.SelectedIndex)
                                                                         o.rdbColChartOverv.Checked = True
                                                                         o.chk3DPieOverv.Checked = False
                                                                     End Sub
                OpenEvaluation(Watcher, Main.btnCostOverview, Sub(f)
                                                                  ' A double-click on the chart opens the options on the overview's tab.
                                                                  Watcher.OnDialog(Of frmEvaluationOptions)(Sub(o)
                                                                                                                ColumnsIn2D(o)
                                                                                                                ' Cancel must leave both settings as they were,
                                                                                                                ' checked against Was below.
                                                                                                                o.btnCancel.PerformClick()
                                                                                                            End Sub)
                                                                  ' OnDoubleClick is protected, so reflection raises
                                                                  ' the picture box's DoubleClick as a user's
                                                                  ' double-click would.
                                                                  GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.picEvaluation, {EventArgs.Empty})
                                                                  AfterCancel = {MainOptions.Check_Column_Chart, MainOptions.Check_Chart_3D}
                                                                  ' OK asks whether to save (the watcher says Yes), then the chart is redrawn.
                                                                  Watcher.OnDialog(Of frmEvaluationOptions)(Sub(o)
                                                                                                                ColumnsIn2D(o)
                                                                                                                ' Posted to run after this handler returns, so the
                                                                                                                ' save question OK raises is shown from the dialog's
                                                                                                                ' loop and answered by the watcher.
                                                                                                                o.BeginInvoke(New Action(AddressOf o.btnOK.PerformClick))
                                                                                                            End Sub)
                                                                  ' Added before the options open, so every repaint of
                                                                  ' the chart after OK is counted.
                                                                  AddHandler f.picEvaluation.Paint, Sub() Redraws += 1
                                                                  f.tabEvaluation.SelectedTab = f.tabTools
                                                                  f.btnOptions.PerformClick()
                                                              End Sub)
                ' Tab 1 from the double-click on the chart, tab 0 from the tools button.
                Assert.Equal({1, 0}, Tabs)
                Assert.Equal(Was, AfterCancel)
                Assert.Contains("Do you want to save the changes?", Watcher.Messages)
                Assert.True(MainOptions.Check_Column_Chart)
                Assert.False(MainOptions.Check_Chart_3D)
                Assert.True(Redraws > 0)
            Finally
                MainOptions.Check_Column_Chart = Was(0)
                MainOptions.Check_Chart_3D = Was(1)
            End Try
            Main.Close()
        End Using
    End Sub

End Class
