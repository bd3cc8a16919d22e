' The main window's jobs, each taken through the real frmMain from its start, on data written to a
' fresh data folder the way the program itself writes it.
Public Class MainWindowTests

    ''' <summary>
    ''' Rows for WriteVehicles follow this order, so "0;Name;56000;True;40000;15000;True" means ID
    ''' 0, mileage 56000, MonServ True, last service at 40000, interval 15000 and shown in the
    ''' comparison.
    ''' </summary>
    Private Const VehicleHeader As String = "ID;Name;Mileage;MonServ;MilLastServ;ServInterv;ShowInComparison"
    ''' <summary>
    ''' Cost builds its rows in this ten-column order, with km, l and EUR as fixed units.
    ''' </summary>
    Private Const CostsHeader As String = "Category;Date;Mileage;Mileage_Unit;FuelAmount;FuelAmount_Unit;Full;Notes;Amount;Currency"

    ''' <summary>
    ''' WriteAllLines replaces an existing file, so each call sets the whole vehicle list, header
    ''' first; CreateDirectory does nothing if the folder exists.
    ''' </summary>
    Friend Shared Sub WriteVehicles(ParamArray Rows() As String)
        Directory.CreateDirectory(HomePfad & "Preferences")
        File.WriteAllLines(HomePfad & "Preferences/VehicleList.csv", {VehicleHeader}.Concat(Rows))
    End Sub

    ''' <summary>
    ''' Categories.km is binary: BinaryWriter.Write(String) stores each value with a length prefix,
    ''' and every name is followed by a second, empty string, so the file holds two strings per
    ''' category.
    ''' </summary>
    Friend Shared Sub WriteCategories(ParamArray Names() As String)
        Directory.CreateDirectory(HomePfad & "Preferences")
        Using Writer As New BinaryWriter(File.Create(HomePfad & "Preferences/Categories.km"))
            For Each Name In Names
                Writer.Write(Name)
                Writer.Write("")
            Next
        End Using
    End Sub

    ''' <summary>A cost row as the program stores it: category, date, mileage, litres, full, note, amount.</summary>
    Friend Shared Function Cost(Category As String, Day As Date, Mileage As Integer, Litres As Single, Full As Boolean, Note As String, Amount As Single) As String
        ' CStr follows the current culture for dates and decimals, as do the expected strings the
        ' tests build with CStr, so the file and the asserts use the same format.
        Return String.Join(";", Category, CStr(Day), CStr(Mileage), "km", CStr(Litres), "l", CStr(Full), Note, CStr(Amount), "EUR")
    End Function

    ''' <summary>
    ''' One costs file per vehicle, named by its ID, as 0_exp.csv for ID 0.
    ''' </summary>
    Friend Shared Sub WriteCosts(VehID As Integer, ParamArray Rows() As String)
        Directory.CreateDirectory(HomePfad & "Costs")
        File.WriteAllLines(HomePfad & "Costs/" & VehID & "_exp.csv", {CostsHeader}.Concat(Rows))
    End Sub

    ''' <summary>
    ''' OnKeyPress is protected, so it is invoked through reflection to raise KeyPress; the tests
    ''' pass ChrW(13) for Enter and ChrW(8) for Backspace.
    ''' </summary>
    Friend Shared Sub PressKey(Box As Control, Key As Char)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {New KeyPressEventArgs(Key)})
    End Sub

    ''' <summary>
    ''' Raises KeyUp the same way, which is where the notes box completes its text.
    ''' </summary>
    Friend Shared Sub ReleaseKey(Box As Control, Key As Keys)
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>
    ''' Cell values as text, one per grid row; CStr turns an empty cell's Nothing into an empty
    ''' string.
    ''' </summary>
    Friend Shared Function Column(Main As frmMain, Index As Integer) As String()
        Return Main.dgvMain.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(Index).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Clearing first makes the given rows the only selected ones.
    ''' </summary>
    Friend Shared Sub SelectRows(Main As frmMain, ParamArray Indexes() As Integer)
        Main.dgvMain.ClearSelection()
        For Each i In Indexes
            Main.dgvMain.Rows(i).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub AddedFuelAndCostEntriesAppearInDateOrderWithTotalMileageAndNote()
        NewHome()
        WriteVehicles("0;Golf;50000;False;0;0;True")
        WriteCategories("Fuel", "Parking")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            ' This fresh start has no default vehicle saved, so the first one is picked.
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/20/2024#
            Main.cmbCategories.Text = "Fuel"
            Main.txtMileage.Text = "56000"
            Main.txtFuelAmount.Text = CStr(40.5)
            Main.txtAmount.Text = CStr(65.3)
            Main.btnAdd.PerformClick()

            Main.dtpDate.Value = #3/5/2024#
            Main.cmbCategories.Text = "Parking"
            Main.txtNotes.Text = "City garage"
            Main.txtAmount.Text = CStr(4.5)
            ' Enter in the amount box adds the entry like the Add button; mileage and litres were
            ' cleared by the first add, so this entry has neither.
            PressKey(Main.txtAmount, ChrW(13))

            ' Rows are in date order: the parking cost, dated earlier, comes first though entered
            ' second.
            Assert.Equal({"Parking", "Fuel"}, Column(Main, 0))
            ' A fill without a note shows its mileage and litres in the remarks column.
            Assert.Equal({"City garage", "56000 km (" & CStr(40.5) & " l)"}, Column(Main, 2))
            ' 65.3 + 4.5 = 69.8, formatted with two decimals.
            Assert.Equal(Format(69.8, "0.00"), Main.lblSumValue.Text)
            ' The vehicle's mileage follows the fill, from 50000 to 56000.
            Assert.Equal(56000, CInt(TableVehicles.Rows(0)(2)))
            ' The note is kept under "Expenses_" plus the category, the same key the notes file in
            ' the next test uses.
            Assert.Contains(TableNotes.Rows.Cast(Of DataRow), Function(r) CStr(r(0)) = "Expenses_Parking" And CStr(r(1)) = "City garage")
            ' Inputs are cleared after a successful add; the refused entry below keeps them.
            Assert.Equal("", Main.txtAmount.Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAVehicleAnEntryIsRefusedAndTheInputsStay()
        NewHome()
        WriteVehicles("0;Golf;50000;False;0;0;True")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            ' No vehicle is chosen, as this fresh start has none saved as default.
            Main.txtAmount.Text = "12"
            Main.btnAdd.PerformClick()
            Assert.Contains("Please select a vehicle for this entry!", Watcher.Messages)
            Assert.Equal(0, TableExpenses.Rows.Count)
            Assert.Equal("12", Main.txtAmount.Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NotesAreSuggestedFromTheSavedRemarksUntilBackspace()
        NewHome()
        WriteVehicles("0;Golf;50000;False;0;0;True")
        WriteCategories("Fuel", "Parking")
        ' The notes file in DataTable XML form: one row whose Feldname holds the key, Expenses_
        ' plus the category, and whose Stichwoerter holds the notes, split at ';'.
        File.WriteAllText(HomePfad & "Preferences/Bemerkungen.xml",
            "<?xml version=""1.0"" standalone=""yes""?><DocumentElement><Bemerkungen><Feldname>Expenses_Parking</Feldname>" &
            "<Stichwoerter>Car wash;City garage</Stichwoerter></Bemerkungen></DocumentElement>")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbCategories.Text = "Parking"
            Main.txtNotes.Text = "Ci"
            Main.txtNotes.SelectionStart = 2
            ' Key-up after "Ci" completes it to the only saved note starting with those letters;
            ' the added part is selected, so typing on replaces it.
            ReleaseKey(Main.txtNotes, Keys.I)
            Assert.Equal("City garage", Main.txtNotes.Text)
            Assert.Equal("ty garage", Main.txtNotes.SelectedText)

            ' After Backspace the next key-up must not complete, or "Ca" would become "Car wash".
            PressKey(Main.txtNotes, ChrW(8))
            Main.txtNotes.Text = "Ca"
            Main.txtNotes.SelectionStart = 2
            ReleaseKey(Main.txtNotes, Keys.Back)
            Assert.Equal("Ca", Main.txtNotes.Text)
            Assert.Empty(Watcher.Messages)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AnEntryIsChangedInItsDialogAndDeletedAfterConfirmation()
        NewHome()
        WriteVehicles("0;Golf;50000;False;0;0;True")
        WriteCategories("Fuel", "Parking")
        ' Two entries: a parking cost early in the month and a later fill.
        WriteCosts(0, Cost("Parking", #3/5/2024#, 0, 0, False, "City garage", 4.5), Cost("Fuel", #3/20/2024#, 56000, 40.5, True, "", 65.3))
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/10/2024#
            ' The change dialog sets the selected parking cost's amount from 4.5 to 6.
            Watcher.OnDialog(Of frmMainItemChange)(Sub(f)
                                                       f.txtAmount.Text = "6"
                                                       f.btnOK.PerformClick()
                                                   End Sub)
            SelectRows(Main, 0)
            Main.btnChange.PerformClick()
            ' Column 8 is Amount in the costs header.
            Assert.Equal(6.0F, CSng(TableExpenses.Rows(0)(8)))
            Assert.Equal({"Parking", "Fuel"}, Column(Main, 0))
            ' 6 + 65.3 = 71.3.
            Assert.Equal(Format(71.3, "0.00"), Main.lblSumValue.Text)

            ' Answering No to the delete question keeps both entries.
            Watcher.Answer = DialogResult.No
            SelectRows(Main, 1)
            Main.btnDelete.PerformClick()
            Assert.Equal(2, TableExpenses.Rows.Count)
            Watcher.Answer = DialogResult.Yes
            SelectRows(Main, 1)
            Main.btnDelete.PerformClick()
            ' Yes deletes the selected fill, leaving the parking cost.
            Assert.Equal({"Parking"}, Column(Main, 0))
            ' The question is asked on each delete, so twice.
            Assert.Equal(2, Watcher.Messages.Where(Function(m) m = "Do you really want to delete the selected items?").Count())
            Main.Close()
        End Using
    End Sub

    ''' <summary>Starts once, chooses the first vehicle and exits, so the next start has it as default.</summary>
    Friend Shared Sub ChooseFirstVehicleAndExit()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            ' The exit button is on the home tab, which has to be shown for PerformClick to act.
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnExit.PerformClick()
        End Using
    End Sub

    Friend Shared Sub RightClickRow(Main As frmMain, Row As Integer)
        ' Aims at the middle of the row: header height plus Row rows plus half a row, all rows
        ' taken as tall as row 0. With a 23-pixel header and 22-pixel rows, row 1 lies at 23 + 22
        ' + 11 = 56; X = 20 falls in the first column.
        Dim Y As Integer = Main.dgvMain.ColumnHeadersHeight + Row * Main.dgvMain.Rows(0).Height + Main.dgvMain.Rows(0).Height \ 2
        ' OnMouseDown is protected, so reflection raises the grid's MouseDown with the right
        ' button at that point.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.dgvMain, {New MouseEventArgs(MouseButtons.Right, 1, 20, Y, 0)})
    End Sub

    <Fact>
    Public Sub TheRightClickMenuSetsChangesAndDropsAnEntrysRecurrence()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True")
        WriteCategories("Fuel", "Insurance")
        WriteCosts(0, Cost("Insurance", #3/10/2024#, 0, 0, False, "Allianz", 300), Cost("Fuel", #3/20/2024#, 56000, 40.5, True, "", 65.3))
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/15/2024#
            ' Right-clicking the fill in row 1 leaves the grid without a menu.
            RightClickRow(Main, 1)
            Assert.Null(Main.dgvMain.ContextMenuStrip)
            ' The insurance cost in row 0 gets the carry-over menu and is selected, so the menu
            ' items act on it.
            RightClickRow(Main, 0)
            Assert.Same(Main.cmnCarryOver, Main.dgvMain.ContextMenuStrip)
            Assert.True(Main.dgvMain.Rows(0).Selected)

            ' Quarterly stores a recurring copy of the entry: category, note, and interval "3_m"
            ' in column 5.
            Main.cmnQuarterly.PerformClick()
            Assert.Equal({"Insurance", "Allianz", "3_m"}, {CStr(TableCarryOverExpenses.Rows(0)(0)), CStr(TableCarryOverExpenses.Rows(0)(2)), CStr(TableCarryOverExpenses.Rows(0)(5))})
            ' The non-public Opening handler is called directly with a CancelEventArgs, as the
            ' menu would pass; it ticks the item matching the stored interval.
            GetType(frmMain).GetMethod("cmnCarryOver_Opening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Main.cmnCarryOver, New ComponentModel.CancelEventArgs})
            Assert.True(Main.cmnQuarterly.Checked)
            Assert.False(Main.cmnNotCarryOver.Checked)

            Watcher.OnDialog(Of frmChangeCarryOverIncExpFix)(Sub(f)
                                                                 ' Together these choices store the interval "2_d",
                                                                 ' as asserted below.
                                                                 f.cmbInterval.SelectedIndex = 5
                                                                 f.nudInterval.Value = 2
                                                                 f.cmbIntervSteps.SelectedIndex = 0
                                                                 f.btnOK.PerformClick()
                                                             End Sub)
            Main.cmnUserDef.PerformClick()
            ' Still one row: the entry's recurrence is replaced, not added.
            Assert.Equal(1, TableCarryOverExpenses.Rows.Count)
            Assert.Equal("2_d", CStr(TableCarryOverExpenses.Rows(0)(5)))

            Main.cmnNotCarryOver.PerformClick()
            ' Not carrying over removes the recurrence while both entries stay.
            Assert.Equal(0, TableCarryOverExpenses.Rows.Count)
            Assert.Equal(2, TableExpenses.Rows.Count)
            Main.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Starts the main window as a new process of the program would: with the vehicle tables
    ''' still empty, not holding the ones a window of an earlier test left behind.
    ''' </summary>
    Friend Shared Function Restart() As frmMain
        ' Only these three tables are renewed; the others keep what this process loaded unless a
        ' test clears them first, as the persistence test does.
        TableExpenses = New DataTable("Expenses")
        TableCarryOverExpenses = New DataTable("CarryOverExp")
        TableDriverLog = New DataTable("DriverLog")
        Return StartMain()
    End Function

    <Fact>
    Public Sub AtTheNextStartTheDueRecurringCostsAreOfferedAndTheTickedOnesBooked()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True")
        WriteCategories("Fuel", "Insurance", "Parking")
        ChooseFirstVehicleAndExit()
        ' Dates are taken relative to Today, so which recurrences are due does not depend on the
        ' day the test runs.
        WriteCosts(0, Cost("Insurance", Today.AddDays(-14), 0, 0, False, "Allianz", 300), Cost("Parking", Today.AddDays(-7), 0, 0, False, "City garage", 4.5))
        ' Both recurrences use interval "1_w" and start from the same dates as their entries, 14
        ' and 7 days ago.
        File.WriteAllLines(HomePfad & "Costs/0_carry_over_exp.csv", {"Category;Date;Notes;Amount;Currency;Interval",
            String.Join(";", "Insurance", CStr(Today.AddDays(-14)), "Allianz", CStr(300), "EUR", "1_w"),
            String.Join(";", "Parking", CStr(Today.AddDays(-7)), "City garage", CStr(4.5), "EUR", "1_w")})
        Using Watcher As New DialogWatcher
            Dim Offered As New List(Of String)
            ' Registered before the start, since the main window offers the due recurrences while
            ' it starts.
            Watcher.OnDialog(Of frmConfirmCarryOverExp)(Sub(f)
                                                            For i = 0 To f.dgvCarryOver.Rows.Count - 1
                                                                ' Column 1 holds the category, column 2 the due date
                                                                ' and column 0 the tick.
                                                                Offered.Add(CStr(f.dgvCarryOver.Item(1, i).Value) & " " & CDate(f.dgvCarryOver.Item(2, i).Value).ToString("yyyy-MM-dd"))
                                                                ' Unticking the parking offer keeps it from being
                                                                ' booked.
                                                                If CStr(f.dgvCarryOver.Item(1, i).Value) = "Parking" Then f.dgvCarryOver.Item(0, i).Value = False
                                                            Next
                                                            f.btnOK.PerformClick()
                                                        End Sub)
            Using Main As frmMain = Restart()
                Application.DoEvents()
                Offered.Sort()
                ' A week apart, the insurance from 14 days ago is due 7 days ago and today, and
                ' the parking from 7 days ago is due today: three offers, sorted here since their
                ' order is not asserted.
                Assert.Equal({"Insurance " & Today.AddDays(-7).ToString("yyyy-MM-dd"), "Insurance " & Today.ToString("yyyy-MM-dd"), "Parking " & Today.ToString("yyyy-MM-dd")}, Offered)
                ' One written plus two booked gives three insurance entries; parking keeps only
                ' its written one.
                Assert.Equal(3, TableExpenses.Rows.Cast(Of DataRow).Where(Function(r) CStr(r(0)) = "Insurance").Count())
                Assert.Equal(1, TableExpenses.Rows.Cast(Of DataRow).Where(Function(r) CStr(r(0)) = "Parking").Count())
                ' The unticked parking recurrence is dropped, and the insurance one stays.
                Assert.Equal({"Insurance"}, TableCarryOverExpenses.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
                Assert.True(MainOptions.CarryOverFixCosts)
                Main.Close()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AtStartAServiceDueIsShownAndItsDoneMileageStored()
        NewHome()
        ' Last service at 40000 with interval 15000 makes the service due at 55000, which mileage
        ' 56000 has passed.
        WriteVehicles("0;Golf;56000;True;40000;15000;True")
        ChooseFirstVehicleAndExit()
        Using Watcher As New DialogWatcher
            Dim Warning As String = ""
            Watcher.OnDialog(Of frmServiceWarning)(Sub(f)
                                                       Warning = f.lblWarning.Text
                                                       f.chkServiceDone.Checked = True
                                                       f.txtServiceAt.Text = "56000"
                                                       f.btnOK.PerformClick()
                                                   End Sub)
            Using Main As frmMain = StartMain()
                Application.DoEvents()
                Assert.Contains("'Golf' is due for service since mileage 55000", Warning)
                Main.tabMain.SelectedTab = Main.tabHome
                Main.btnExit.PerformClick()
            End Using
        End Using
        ' Exit writes the vehicle list again, with MilLastServ now 56000 in place of 40000.
        Assert.Contains("0;Golf;56000;True;56000;15000;True", File.ReadAllLines(HomePfad & "Preferences/VehicleList.csv"))
    End Sub

    <Fact>
    Public Sub SwitchingVehiclesWritesTheOldOnesEntriesAndShowsTheNewOnes()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True", "1;Polo;20000;False;0;0;True")
        WriteCategories("Fuel", "Parking")
        WriteCosts(1, Cost("Parking", #3/5/2024#, 0, 0, False, "Market", 2))
        ' Polo's log holds a trip stored without its last field, before a whole one.
        Directory.CreateDirectory(HomePfad & "DriverLog")
        File.WriteAllLines(HomePfad & "DriverLog/1_driver_log.csv", {"Start;End;Start location;km-Start;Destination;km-End;km-Driven;Type;Purpose;People visited",
            "1/5/2024 | 08:00;1/5/2024 | 09:00;Home;20000;Office;20042;42;business;Meeting",
            "1/6/2024 | 08:00;1/6/2024 | 09:00;Office;20042;Home;20084;42;business;Meeting;Smith"})
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/10/2024#
            Main.cmbCategories.Text = "Fuel"
            Main.txtAmount.Text = "50"
            Main.btnAdd.PerformClick()
            Assert.Equal({"Fuel"}, Column(Main, 0))

            Main.cmbVehicle.SelectedIndex = 1
            ' The chosen vehicle becomes the default.
            Assert.Equal(1, MainOptions.DefVehID)
            Assert.Equal({"Market"}, Column(Main, 2))
            ' The header and the one added fill, once the first vehicle is left.
            Assert.Equal(2, File.ReadAllLines(HomePfad & "Costs/0_exp.csv").Length)
            ' Its driver log is written too, though it had none before.
            Assert.True(File.Exists(HomePfad & "DriverLog/0_driver_log.csv"))

            Main.cmbVehicle.SelectedIndex = 0
            Assert.Equal({"Fuel"}, Column(Main, 0))
            ' Header plus both trips: the short trip line is still there after the second vehicle
            ' was left again.
            Assert.Equal(3, File.ReadAllLines(HomePfad & "DriverLog/1_driver_log.csv").Length)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NewVehicleOpensTheOptionsOnTheVehiclesTabAndTheAddedVehicleIsChosen()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Dim Tab As String = ""
            Watcher.OnDialog(Of frmOptions)(Sub(f)
                                                Tab = f.tabOptions.SelectedTab.Name
                                                f.txtNewVehName.Text = "Twingo"
                                                f.txtNewVehMil.Text = "1000"
                                                f.btnNewVehAdd.PerformClick()
                                                ' OK asks to save; posted, so the watcher answers that question from the dialog's own loop
                                                f.BeginInvoke(New Action(AddressOf f.btnOK.PerformClick))
                                            End Sub)
            Main.btnNewVehicle.PerformClick()
            Assert.Equal("tabVehicles", Tab)
            ' The new vehicle is added at the end of the list and chosen.
            Assert.Equal({"Golf", "Twingo"}, Main.cmbVehicle.Items.Cast(Of Object).Select(Function(i) CStr(i)))
            Assert.Equal("Twingo", Main.cmbVehicle.Text)
            ' It takes ID 1 after the existing 0 and becomes the default.
            Assert.Equal(1, MainOptions.DefVehID)
            Assert.Contains("Do you want to save the changes?", Watcher.Messages)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheDatePickerMovesTheShownMonthOrYearAndASelectionShowsItsSubtotal()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True")
        WriteCategories("Fuel", "Parking")
        WriteCosts(0, Cost("Parking", #2/5/2024#, 0, 0, False, "Market", 2), Cost("Parking", #3/5/2024#, 0, 0, False, "City garage", 4.5),
                   Cost("Fuel", #3/20/2024#, 56000, 40.5, True, "", 65.3))
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/10/2024#
            ' Only the shown month's two entries are listed.
            Assert.Equal({"City garage", "56000 km (" & CStr(40.5) & " l)"}, Column(Main, 2))
            Main.dtpDate.Value = #2/10/2024#
            ' Moving the date to the previous month shows only its entry.
            Assert.Equal({"Market"}, Column(Main, 2))
            Assert.Equal(Format(2, "0.00"), Main.lblSumValue.Text)

            ' With period index 1, a date later in the same year still lists all three entries, so
            ' the view follows the year, not the month.
            Main.cmbPeriod.SelectedIndex = 1
            Main.dtpDate.Value = #7/1/2024#
            Assert.Equal(3, Main.dgvMain.Rows.Count)
            SelectRows(Main, 1, 2)
            ' Rows 1 and 2 are the 4.5 and 65.3 entries: 69.8.
            Assert.Equal("2 items selected   /   sub total: " & Format(69.8, "0.00") & " EUR", Main.lblSummary.Text)
            Main.dgvMain.ClearSelection()
            Assert.Equal("", Main.lblSummary.Text)
            Main.Close()
        End Using
    End Sub

    ''' <summary>Types Path into a file dialog's name box and presses its Open/Save button.</summary>
    Friend Shared Sub ChooseFile(Dialog As FileDialog, Path As String)
        ' FileDialog keeps its name box and Open/Save button in non-public fields, so they are
        ' reached by reflection.
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog), ComboBox).Text = Path
        DirectCast(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Dialog), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub ExportWritesTheShownRowsAndImportReadsThemIntoTheCurrentVehicle()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True", "1;Polo;20000;False;0;0;True")
        WriteCategories("Fuel", "Parking")
        WriteCosts(0, Cost("Parking", #2/5/2024#, 0, 0, False, "Market", 2), Cost("Parking", #3/5/2024#, 0, 0, False, "City garage", 4.5),
                   Cost("Fuel", #3/20/2024#, 56000, 40.5, True, "", 65.3))
        ' The export goes next to the data folder, under the name the program proposes.
        Dim Exported As String = Path.Combine(Path.GetDirectoryName(HomePfad.TrimEnd("/"c)), "Golf_2024_03.csv")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/10/2024#
            Dim Proposed As String = ""
            Watcher.OnCommonDialog(Sub(f)
                                      ' The proposed name is built from the vehicle's name and the
                                      ' shown year and month.
                                      Proposed = Main.sfdExport.FileName
                                      ChooseFile(Main.sfdExport, Exported)
                                  End Sub)
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnExport.PerformClick()
            Assert.Equal("Golf_2024_03.csv", Proposed)
            ' Only the shown month's two rows are written, under a five-column header; the fill's
            ' remarks carry its mileage and litres as in the grid.
            Assert.Equal({"Category;Date;Remarks;Amount;Currency",
                          String.Join(";", "Parking", CStr(#3/5/2024#), "City garage", CStr(4.5), "EUR"),
                          String.Join(";", "Fuel", CStr(#3/20/2024#), "56000 km (" & CStr(40.5) & " l)", CStr(65.3), "EUR")},
                         File.ReadAllLines(Exported))

            ' The second vehicle is chosen so the import goes into it.
            Main.cmbVehicle.SelectedIndex = 1
            Watcher.OnDialog(Of frmImport)(Sub(f)
                                               ' Answers the file dialog the import shows, giving
                                               ' it the file just exported.
                                               Watcher.OnCommonDialog(Sub(d) ChooseFile(f.ofdImport, Exported))
                                               f.rdbCSV.Checked = True
                                               f.BeginInvoke(New Action(AddressOf f.btnOK.PerformClick))
                                           End Sub)
            Main.btnImport.PerformClick()
            Assert.Equal({"Parking", "Fuel"}, Column(Main, 0))
            ' The remarks are read back into mileage 56000 in column 2 and 40.5 litres in column
            ' 4.
            Assert.Equal(56000, CInt(TableExpenses.Rows(1)(2)))
            Assert.Equal(CSng(40.5), CSng(TableExpenses.Rows(1)(4)))
            ' 4.5 + 65.3, the same sum as in the first vehicle's month.
            Assert.Equal(Format(69.8, "0.00"), Main.lblSumValue.Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AFolderOfTheOlderReleaseIsImportedAsNewVehicles()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True")
        Dim Old As String = Path.Combine(Path.GetDirectoryName(HomePfad.TrimEnd("/"c)), "old")
        Directory.CreateDirectory(Old & "/Preferences")
        Directory.CreateDirectory(Old & "/Costs")
        ' The vehicle list of the older release, one value per line.
        File.WriteAllLines(Old & "/Preferences/Fahrzeuge.km", {"Beetle", "", "120000", "", "3", "#"})
        ' Its rows put the fill's mileage 119500 in the Bemerkung column, and the parking row a
        ' plain note.
        File.WriteAllLines(Old & "/Costs/3_Kosten.csv", {"Kategorie;Datum;Bemerkung;Menge;Voll;Betrag;Waehrung",
            String.Join(";", "Tanken", CStr(#4/2/2009#), "119500", CStr(35.5), "True", CStr(50.2), "EUR"),
            String.Join(";", "Parking", CStr(#4/3/2009#), "Station", "", "False", CStr(3), "EUR")})
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Watcher.OnDialog(Of frmImport)(Sub(f)
                                               Watcher.OnCommonDialog(Sub(d)
                                                                         f.fbdImport.SelectedPath = Old
                                                                         ' FolderBrowserDialog's OK button is a non-public
                                                                         ' field, pressed after the folder is set.
                                                                         DirectCast(GetType(FolderBrowserDialog).GetField("okButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f.fbdImport), Button).PerformClick()
                                                                     End Sub)
                                               f.rdbOldRel.Checked = True
                                               f.BeginInvoke(New Action(AddressOf f.btnOK.PerformClick))
                                           End Sub)
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnImport.PerformClick()
            Assert.Contains(Watcher.Messages, Function(m) m.StartsWith("The import of vehicle 'Beetle' was successful."))
            Assert.Equal({"Golf", "Beetle"}, Main.cmbVehicle.Items.Cast(Of Object).Select(Function(i) CStr(i)))
            ' The imported vehicle takes ID 1 after the existing 0 and keeps its mileage 120000.
            Assert.Equal({"1", "Beetle", "120000"}, {CStr(TableVehicles.Rows(1)(0)), CStr(TableVehicles.Rows(1)(1)), CStr(TableVehicles.Rows(1)(2))})
            Dim Costs As String() = File.ReadAllLines(HomePfad & "Costs/1_exp.csv")
            Assert.Equal(3, Costs.Length)
            ' The fill's remark 119500 becomes its mileage and the note is left empty; the
            ' category name is kept as written.
            Assert.StartsWith("Tanken;" & CStr(#4/2/2009#) & ";119500;km;" & CStr(35.5) & ";l;True;;" & CStr(50.2) & ";EUR", Costs(1))
            ' A remark that is not a number stays the note, and the empty Menge becomes 0 litres
            ' with mileage 0.
            Assert.StartsWith("Parking;" & CStr(#4/3/2009#) & ";0;km;0;l;False;Station;3;EUR", Costs(2))
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheHeaderMenuResetsTheColumnWidths()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            ' Every column is widened first, so a reset shows on each.
            For Each c As DataGridViewColumn In Main.dgvMain.Columns
                c.Width = 200
            Next
            ' The header menu is attached to each column header cell, here the third.
            Assert.Same(Main.cmnHeader, Main.dgvMain.Columns(2).HeaderCell.ContextMenuStrip)
            Main.cmnResetColWidth.PerformClick()
            ' The five columns return to fixed default widths.
            Assert.Equal({80, 75, 105, 50, 55}, Main.dgvMain.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Width))
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AfterExitTheNextStartShowsTheSameVehiclesEntriesCategoriesAndOptions()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True", "1;Polo;20000;False;0;0;True")
        WriteCategories("Fuel", "Parking")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 1
            Main.cmbCategories.Text = "Parking"
            Main.txtNotes.Text = "Market"
            Main.txtAmount.Text = "2"
            Main.btnAdd.PerformClick()
            ' A changed width is among the settings saved on exit.
            Main.dgvMain.Columns(2).Width = 140
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnExit.PerformClick()
            Assert.False(Main.Visible)
        End Using
        ' Cleared so the second start has to load these from the files the exit wrote, not reuse
        ' what this process still holds.
        Categories = Nothing
        TableVehicles = Nothing
        TableNotes = Nothing
        MainOptions = Nothing
        Using Watcher As New DialogWatcher, Main As frmMain = Restart()
            Assert.Equal({"Golf", "Polo"}, Main.cmbVehicle.Items.Cast(Of Object).Select(Function(i) CStr(i)))
            ' The vehicle chosen before exit is chosen again.
            Assert.Equal("Polo", Main.cmbVehicle.Text)
            Assert.Equal({"Parking"}, Column(Main, 0))
            Assert.Equal({"Fuel", "Parking"}, Main.cmbCategories.Items.Cast(Of Object).Select(Function(i) CStr(i)))
            Assert.Equal(140, Main.dgvMain.Columns(2).Width)
            Assert.Equal("English", MainOptions.Language)
            Assert.Equal("Market", CStr(TableNotes.Rows(0)(1)))
            Assert.Empty(Watcher.Messages)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CancellingTheDateCorrectionOfAChangedFuelEntryKeepsTheEntry()
        NewHome()
        WriteVehicles("0;Golf;56000;False;0;0;True")
        ' Two fills with mileage 50000 and 56000, in date order.
        WriteCosts(0, Cost("Fuel", #3/5/2024#, 50000, 30, True, "", 45), Cost("Fuel", #3/20/2024#, 56000, 40.5, True, "", 65.3))
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/10/2024#
            Watcher.OnDialog(Of frmMainItemChange)(Sub(f)
                                                       ' Dates the later, higher-mileage fill before the
                                                       ' earlier one, so the date no longer fits the order
                                                       ' of mileages.
                                                       f.dtpDate.Value = #3/1/2024#
                                                       f.btnOK.PerformClick()
                                                   End Sub)
            ' Cancel answers the date correction question.
            Watcher.Answer = DialogResult.Cancel
            SelectRows(Main, 1)
            Main.btnChange.PerformClick()
            Assert.Contains(Watcher.Messages, Function(m) m.StartsWith("The date you entered does not fit the mileage."))
            ' Both fills keep their dates and order after the cancel.
            Assert.Equal({#3/5/2024#, #3/20/2024#}, TableExpenses.Rows.Cast(Of DataRow).Select(Function(r) CDate(r(1))))
            Assert.Equal(56000, CInt(TableExpenses.Rows(1)(2)))
            Main.Close()
        End Using
    End Sub

End Class
