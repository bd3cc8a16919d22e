' The main window's jobs, each taken through the real frmMain from its start, on data written to a
' fresh data folder the way the program itself writes it.
Public Class MainWindowTests

    Private Const VehicleHeader As String = "ID;Name;Mileage;MonServ;MilLastServ;ServInterv;ShowInComparison"
    Private Const CostsHeader As String = "Category;Date;Mileage;Mileage_Unit;FuelAmount;FuelAmount_Unit;Full;Notes;Amount;Currency"

    Friend Shared Sub WriteVehicles(ParamArray Rows() As String)
        Directory.CreateDirectory(HomePfad & "Preferences")
        File.WriteAllLines(HomePfad & "Preferences/VehicleList.csv", {VehicleHeader}.Concat(Rows))
    End Sub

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
        Return String.Join(";", Category, CStr(Day), CStr(Mileage), "km", CStr(Litres), "l", CStr(Full), Note, CStr(Amount), "EUR")
    End Function

    Friend Shared Sub WriteCosts(VehID As Integer, ParamArray Rows() As String)
        Directory.CreateDirectory(HomePfad & "Costs")
        File.WriteAllLines(HomePfad & "Costs/" & VehID & "_exp.csv", {CostsHeader}.Concat(Rows))
    End Sub

    Friend Shared Sub PressKey(Box As Control, Key As Char)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {New KeyPressEventArgs(Key)})
    End Sub

    Friend Shared Sub ReleaseKey(Box As Control, Key As Keys)
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {New KeyEventArgs(Key)})
    End Sub

    Friend Shared Function Column(Main As frmMain, Index As Integer) As String()
        Return Main.dgvMain.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(Index).Value)).ToArray()
    End Function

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
            PressKey(Main.txtAmount, ChrW(13))

            Assert.Equal({"Parking", "Fuel"}, Column(Main, 0))
            Assert.Equal({"City garage", "56000 km (" & CStr(40.5) & " l)"}, Column(Main, 2))
            Assert.Equal(Format(69.8, "0.00"), Main.lblSumValue.Text)
            Assert.Equal(56000, CInt(TableVehicles.Rows(0)(2)))
            Assert.Contains(TableNotes.Rows.Cast(Of DataRow), Function(r) CStr(r(0)) = "Expenses_Parking" And CStr(r(1)) = "City garage")
            Assert.Equal("", Main.txtAmount.Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAVehicleAnEntryIsRefusedAndTheInputsStay()
        NewHome()
        WriteVehicles("0;Golf;50000;False;0;0;True")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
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
        File.WriteAllText(HomePfad & "Preferences/Bemerkungen.xml",
            "<?xml version=""1.0"" standalone=""yes""?><DocumentElement><Bemerkungen><Feldname>Expenses_Parking</Feldname>" &
            "<Stichwoerter>Car wash;City garage</Stichwoerter></Bemerkungen></DocumentElement>")
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbCategories.Text = "Parking"
            Main.txtNotes.Text = "Ci"
            Main.txtNotes.SelectionStart = 2
            ReleaseKey(Main.txtNotes, Keys.I)
            Assert.Equal("City garage", Main.txtNotes.Text)
            Assert.Equal("ty garage", Main.txtNotes.SelectedText)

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
        WriteCosts(0, Cost("Parking", #3/5/2024#, 0, 0, False, "City garage", 4.5), Cost("Fuel", #3/20/2024#, 56000, 40.5, True, "", 65.3))
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.cmbVehicle.SelectedIndex = 0
            Main.dtpDate.Value = #3/10/2024#
            Watcher.OnDialog(Of frmMainItemChange)(Sub(f)
                                                       f.txtAmount.Text = "6"
                                                       f.btnOK.PerformClick()
                                                   End Sub)
            SelectRows(Main, 0)
            Main.btnChange.PerformClick()
            Assert.Equal(6.0F, CSng(TableExpenses.Rows(0)(8)))
            Assert.Equal({"Parking", "Fuel"}, Column(Main, 0))
            Assert.Equal(Format(71.3, "0.00"), Main.lblSumValue.Text)

            Watcher.Answer = DialogResult.No
            SelectRows(Main, 1)
            Main.btnDelete.PerformClick()
            Assert.Equal(2, TableExpenses.Rows.Count)
            Watcher.Answer = DialogResult.Yes
            SelectRows(Main, 1)
            Main.btnDelete.PerformClick()
            Assert.Equal({"Parking"}, Column(Main, 0))
            Assert.Equal(2, Watcher.Messages.Where(Function(m) m = "Do you really want to delete the selected items?").Count())
            Main.Close()
        End Using
    End Sub

End Class
