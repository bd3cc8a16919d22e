' The options dialog, opened from the main window's btnOptions, as a user works it: every edit goes
' through the dialog's own controls and the small dialogs it opens, and OK (answered Yes) commits.
Public Class OptionsTests

    ''' <summary>Names of the categories as the program holds them.</summary>
    Private Shared Function CategoryNames() As String()
        Return Categories.Select(Function(c) c.Name).ToArray()
    End Function

    ''' <summary>
    ''' Starts the main window on a fresh data folder. An empty folder leaves the category and
    ''' currency lists as an earlier test read them, so they start out empty as in a new process.
    ''' </summary>
    Friend Shared Function StartFresh() As frmMain
        ' Only the two lists are cleared here, so MainOptions keeps its current value; the restart
        ' in the first test clears MainOptions as well, so that the options are read back from the
        ' folder.
        Categories = Nothing
        Currencies = Nothing
        Return StartMain()
    End Function

    ''' <summary>Registers what the user does in the options dialog, then clicks the main window's button.</summary>
    Friend Shared Sub InOptions(Watcher As DialogWatcher, Main As frmMain, Work As Action(Of frmOptions))
        ' Posted rather than run in the watcher's tick, so the watcher still answers the dialogs the work opens.
        Watcher.OnDialog(Of frmOptions)(Sub(f) f.BeginInvoke(Sub() Work(f)))
        ' PerformClick does nothing on a button that cannot be selected, so the Tools tab holding
        ' btnOptions is shown first.
        Main.tabMain.SelectedTab = Main.tabTools
        Main.btnOptions.PerformClick()
        ' Lets messages still pending after the click run before the caller goes on to its
        ' asserts.
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a button of the options dialog that asks for a name, and types Name into that dialog.</summary>
    Private Shared Sub EnterName(Watcher As DialogWatcher, Button As Button, Name As String)
        ' Registered before the click because the name dialog opens during the click, and the
        ' watcher must already know how to fill it.
        Watcher.OnDialog(Of frmMiscChangeName)(Sub(n)
                                                   n.txtName.Text = Name
                                                   n.btnOK.PerformClick()
                                               End Sub)
        Button.PerformClick()
    End Sub

    <Fact>
    Public Sub OptionsEditedAndConfirmedReachTheMainWindowAndSurviveARestart()
        Dim Home As String = NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = StartFresh()
            InOptions(Watcher, Main, Sub(f)
                                         ' The second identical add is expected to be refused with
                                         ' the "already exists" message, so only one "Parking"
                                         ' reaches the saved list.
                                         EnterName(Watcher, f.btnAddCateg, "Parking")
                                         EnterName(Watcher, f.btnAddCateg, "Parking")
                                         f.tabOptions.SelectedTab = f.tabVehicles
                                         f.txtNewVehName.Text = "Golf"
                                         f.txtNewVehMil.Text = "12000"
                                         f.btnNewVehAdd.PerformClick()
                                         f.tabOptions.SelectedTab = f.tabCurrencies
                                         f.txtCurrName.Text = "USD"
                                         ' CStr formats with the current culture, so the text
                                         ' carries the same decimal separator the dialog will
                                         ' parse; the restart compares the stored rate with 0.9F.
                                         f.txtCurrFact.Text = CStr(0.9)
                                         f.btnCurrAdd.PerformClick()
                                         ' Index 1 of both unit combos comes back as the value 1
                                         ' after the restart, and language index 0 is the entry
                                         ' the asserts expect as "Deutsch".
                                         f.cmbUNMileage.SelectedIndex = 1
                                         f.cmbDLTimeFormat.SelectedIndex = 1
                                         f.cmbLanguage.SelectedIndex = 0
                                         ' OK asks "Do you want to save the changes?", and the
                                         ' watcher answers with its current Answer; the later
                                         ' tests switch that Answer to No where the edits must be
                                         ' dropped.
                                         f.btnOK.PerformClick()
                                     End Sub)
            Assert.Contains("The category 'Parking' already exists.", Watcher.Messages)
            Assert.Contains("Do you want to save the changes?", Watcher.Messages)
            Assert.Equal("Deutsch", MainOptions.Language)
            ' The German caption of btnAdd shows the main window applied the new language at once,
            ' before any restart.
            Assert.Equal("Hinzufügen", Main.btnAdd.Text)
            Assert.Equal("Golf", Main.cmbVehicle.Text)
            Assert.Contains("Parking", Main.cmbCategories.Items.Cast(Of String))
            Main.Close()

            ' A restart reads everything back from the data folder.
            MainOptions = Nothing
            Categories = Nothing
            Currencies = Nothing
            ' StartMain reads the data folder made by NewHome, so every value asserted below had
            ' to be written to disk by the OK.
            Main = StartMain()
            Assert.Equal("Deutsch", MainOptions.Language)
            Assert.Equal(1, MainOptions.UnitMileage)
            Assert.Equal(1, MainOptions.DriverLogTimeFormat)
            ' The expected order is how the names are held, and CategoryNames keeps that order, so
            ' a change in sorting fails here too.
            Assert.Equal({"Fuel", "Parking", "Tanken"}, CategoryNames())
            ' Index 0 holds the base currency, EUR in the currency test's expected list, so the
            ' first added currency sits at index 1.
            Assert.Equal("USD", Currencies(1).Name)
            Assert.Equal(0.9F, Currencies(1).Faktor)
            ' Column 1 of TableVehicles holds the name; the vehicle test reads column 0 as the ID
            ' and column 2 as the mileage.
            Assert.Equal("Golf", TableVehicles.Rows(0)(1))
            Assert.Equal("Golf", Main.cmbVehicle.Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CategoriesSortMoveRenameAndDeleteButFuelStays()
        NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = StartFresh()
            ' The category list is snapshotted inside the work, since the dialog has closed by the
            ' time the asserts run.
            Dim Shown As New List(Of String())
            InOptions(Watcher, Main, Sub(f)
                                         EnterName(Watcher, f.btnAddCateg, "tolls")
                                         EnterName(Watcher, f.btnAddCateg, "Insurance")
                                         ' The test expects the first click to sort ascending and
                                         ' the second to reverse it into descending order.
                                         f.btnCategABC.PerformClick()
                                         Shown.Add(f.lstCateg.Items.Cast(Of String).ToArray())
                                         f.btnCategABC.PerformClick()
                                         Shown.Add(f.lstCateg.Items.Cast(Of String).ToArray())
                                         ' ClearSelected comes first because, in a multi-select
                                         ' list box, setting SelectedIndex adds to the selection
                                         ' instead of replacing it.
                                         f.lstCateg.ClearSelected()
                                         f.lstCateg.SelectedIndex = 0
                                         ' Trace from {tolls, Insurance, Fuel} with "tolls"
                                         ' selected: down gives {Insurance, tolls, Fuel}, down
                                         ' again {Insurance, Fuel, tolls}, up {Insurance, tolls,
                                         ' Fuel}, which is the third snapshot, so the selection
                                         ' must follow the moved item.
                                         f.btnCategDown.PerformClick()
                                         f.btnCategDown.PerformClick()
                                         f.btnCategUp.PerformClick()
                                         Shown.Add(f.lstCateg.Items.Cast(Of String).ToArray())
                                         f.lstCateg.ClearSelected()
                                         ' Index 1 is now "tolls", which is renamed to "Tolls"
                                         ' with a capital letter.
                                         f.lstCateg.SelectedIndex = 1
                                         EnterName(Watcher, f.btnChangeCateg, "Tolls")
                                         f.lstCateg.ClearSelected()
                                         ' "Fuel" is expected to refuse both renaming and deletion
                                         ' with a message each, and it stays in the saved list.
                                         f.lstCateg.SelectedItem = "Fuel"
                                         EnterName(Watcher, f.btnChangeCateg, "Petrol")
                                         f.btnDeleteCateg.PerformClick()
                                         f.lstCateg.ClearSelected()
                                         f.lstCateg.SelectedItem = "Insurance"
                                         ' Deleting "Insurance" leaves {Tolls, Fuel}, in the order
                                         ' set by the moves above.
                                         f.btnDeleteCateg.PerformClick()
                                         f.btnOK.PerformClick()
                                     End Sub)
            Assert.Equal({"Fuel", "Insurance", "tolls"}, Shown(0))
            Assert.Equal({"tolls", "Insurance", "Fuel"}, Shown(1))
            Assert.Equal({"Insurance", "tolls", "Fuel"}, Shown(2))
            Assert.Contains("The category 'Fuel' cannot be changed!", Watcher.Messages)
            Assert.Contains("The category 'Fuel' cannot be deleted!", Watcher.Messages)
            Assert.Equal({"Tolls", "Fuel"}, CategoryNames())
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CancelOrAnsweringNoDiscardsTheEdits()
        NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = StartFresh()
            InOptions(Watcher, Main, Sub(f)
                                         EnterName(Watcher, f.btnAddCateg, "Parking")
                                         ' Cancel must drop both the added category and the
                                         ' unticked notes option, as the asserts show SaveNotes
                                         ' still True.
                                         f.chkSaveNotes.Checked = False
                                         f.btnCancel.PerformClick()
                                     End Sub)
            ' From here on the save question is answered No; the name dialog is filled by its own
            ' handler and is unaffected.
            Watcher.Answer = DialogResult.No
            InOptions(Watcher, Main, Sub(f)
                                         EnterName(Watcher, f.btnAddCateg, "Parking")
                                         f.cmbLanguage.SelectedIndex = 0
                                         f.btnOK.PerformClick()
                                     End Sub)
            Assert.Equal({"Fuel"}, CategoryNames())
            Assert.True(MainOptions.SaveNotes)
            Assert.Equal("English", MainOptions.Language)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub VehicleChangedAndRemovedAfterConfirmationLosesItsCostFiles()
        ' Home ends in a separator, since the cost file path below is built by plain
        ' concatenation.
        Dim Home As String = NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = StartFresh()
            InOptions(Watcher, Main, Sub(f)
                                         f.tabOptions.SelectedTab = f.tabVehicles
                                         ' Two vehicles are added and committed in a first
                                         ' session, so the second session edits saved rows.
                                         For Each Car In {"Golf", "Polo"}
                                             f.txtNewVehName.Text = Car
                                             f.txtNewVehMil.Text = "5000"
                                             f.btnNewVehAdd.PerformClick()
                                         Next
                                         f.btnOK.PerformClick()
                                     End Sub)
            ' The cost file is written only after the first OK, so its disappearance at the end of
            ' this block can only come from the second session's removal.
            File.WriteAllText(Home & "Costs/1_exp.csv", "")
            ' Registered before the dialog opens, so the change dialog that btnVehChange shows
            ' renames row 0 and sets its mileage to 6000.
            Watcher.OnDialog(Of frmOptionsVehicleChange)(Sub(c)
                                                              c.txtVehName.Text = "Golf GTI"
                                                              c.txtVehMil.Text = "6000"
                                                              c.btnOK.PerformClick()
                                                          End Sub)
            InOptions(Watcher, Main, Sub(f)
                                         f.tabOptions.SelectedTab = f.tabVehicles
                                         f.dgvVehicles.ClearSelection()
                                         f.dgvVehicles.Rows(0).Selected = True
                                         f.btnVehChange.PerformClick()
                                         f.dgvVehicles.ClearSelection()
                                         f.dgvVehicles.Rows(1).Selected = True
                                         ' Answering No to the removal question must leave both
                                         ' rows in the grid; the second try, answered Yes, removes
                                         ' the row.
                                         Watcher.Answer = DialogResult.No
                                         f.btnVehRemove.PerformClick()
                                         Assert.Equal(2, f.dgvVehicles.Rows.Count)
                                         Watcher.Answer = DialogResult.Yes
                                         f.btnVehRemove.PerformClick()
                                         f.btnOK.PerformClick()
                                     End Sub)
            Assert.Contains("Do you really want to remove the selected vehicles?", Watcher.Messages)
            Assert.Equal(1, TableVehicles.Rows.Count)
            Assert.Equal("Golf GTI", TableVehicles.Rows(0)(1))
            Assert.Equal(6000, CInt(TableVehicles.Rows(0)(2)))
            Assert.False(File.Exists(Home & "Costs/1_exp.csv"))

            ' With "Up" added and Golf GTI, the first row, chosen again, a refused addition and
            ' Golf GTI's removal leave "Up" as the default vehicle.
            InOptions(Watcher, Main, Sub(f)
                                         f.tabOptions.SelectedTab = f.tabVehicles
                                         f.txtNewVehName.Text = "Up"
                                         f.txtNewVehMil.Text = "100"
                                         f.btnNewVehAdd.PerformClick()
                                         f.btnOK.PerformClick()
                                     End Sub)
            ' Selects Golf GTI, the first row, in the main window, so the session below removes
            ' the vehicle that is currently chosen.
            Main.cmbVehicle.SelectedIndex = 0
            InOptions(Watcher, Main, Sub(f)
                                         f.tabOptions.SelectedTab = f.tabVehicles
                                         f.txtNewVehName.Text = "Van"
                                         f.txtNewVehMil.Text = "100"
                                         ' The service box is ticked with no interval filled in,
                                         ' so the addition of "Van" is refused with a message and
                                         ' "Up" stays the only other vehicle.
                                         f.chkNewVehService.Checked = True
                                         f.btnNewVehAdd.PerformClick()
                                         f.dgvVehicles.ClearSelection()
                                         f.dgvVehicles.Rows(0).Selected = True
                                         ' Answer is still Yes from the earlier session, so both
                                         ' the removal question and the save question are
                                         ' confirmed.
                                         f.btnVehRemove.PerformClick()
                                         f.btnOK.PerformClick()
                                     End Sub)
            Assert.Contains("Please enter a service interval for the new vehicle!", Watcher.Messages)
            Assert.Equal("Up", TableVehicles.Rows(0)(1))
            ' Column 0 holds the vehicle ID, and the default vehicle must point at the row that
            ' remains.
            Assert.Equal(CInt(TableVehicles.Rows(0)(0)), MainOptions.DefVehID)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CurrencyRateChangeDefaultAndRemoval()
        NewHome()
        ' Captured inside the work because the label belongs to a dialog that is closed when the
        ' asserts run.
        Dim Overview As String = Nothing
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = StartFresh()
            InOptions(Watcher, Main, Sub(f)
                                         f.tabOptions.SelectedTab = f.tabCurrencies
                                         ' Each rate is entered as 0.9, giving list positions 0
                                         ' EUR, 1 USD, 2 CHF and 3 GBP.
                                         For Each Curr In {"USD", "CHF", "GBP"}
                                             f.txtCurrName.Text = Curr
                                             f.txtCurrFact.Text = CStr(0.9)
                                             f.btnCurrAdd.PerformClick()
                                         Next
                                         f.lstCurr.SelectedIndex = 1
                                         ' Cancelling the value dialog for USD must leave its rate
                                         ' at 0.9, as the later assert checks.
                                         Watcher.OnDialog(Of frmMiscChangeValue)(Sub(v) v.btnAbbrechen.PerformClick())
                                         f.btnCurrChange.PerformClick()
                                         f.lstCurr.SelectedIndex = 2
                                         Watcher.OnDialog(Of frmMiscChangeValue)(Sub(v)
                                                                                     v.txtValue.Text = CStr(1.1)
                                                                                     v.btnOK.PerformClick()
                                                                                 End Sub)
                                         f.btnCurrChange.PerformClick()
                                         ' Read while CHF is still selected and just set to 1.1,
                                         ' so the label shows the rate formatted "0.0000" in the
                                         ' current culture.
                                         Overview = f.lblCurrOverview.Text
                                         f.cmbCurrDefCurr.SelectedItem = "CHF"
                                         ' CHF has just become the default, so this removal is
                                         ' refused with a message; the removal of GBP at index 3
                                         ' goes through.
                                         f.lstCurr.SelectedIndex = 2
                                         f.btnCurrRemove.PerformClick()
                                         f.lstCurr.SelectedIndex = 3
                                         f.btnCurrRemove.PerformClick()
                                         f.btnOK.PerformClick()
                                     End Sub)
            Assert.Contains("The default currency cannot be deleted!", Watcher.Messages)
            Assert.Equal({"EUR", "USD", "CHF"}, Currencies.Select(Function(c) c.Name))
            Assert.Equal(0.9F, Currencies(1).Faktor)
            Assert.Equal(1.1F, Currencies(2).Faktor)
            Assert.Equal("1 CHF = " & Format(1.1F, "0.0000") & " EUR", Overview)
            Assert.Equal("CHF", MainOptions.DefCurr.Name)
            Assert.Equal(1.1F, MainOptions.DefCurr.Faktor)
            ' The main window's amount label follows the new default currency after OK.
            Assert.Equal("CHF", Main.lblAmountCurr.Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DriverLogNotesAndCarryOverSettingsAndDeletingTheNotes()
        NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = StartFresh()
            ' A note row is added first, so the delete button has a history to clear.
            TableNotes.Rows.Add("txtNotes", "car wash")
            InOptions(Watcher, Main, Sub(f)
                                         f.chkSaveNotes.Checked = False
                                         f.chkCarryOverFixCost.Checked = False
                                         ' The delete question is answered with the watcher's
                                         ' Answer, still Yes in this test, and the table ends
                                         ' empty.
                                         f.btnDeleteNotes.PerformClick()
                                         f.tabOptions.SelectedTab = f.tabDriverLog
                                         ' btnDLChange opens the same name dialog; the name typed
                                         ' there becomes the caption of TableDriverLog's column 8.
                                         EnterName(Watcher, f.btnDLChange, "Trip purpose")
                                         f.chkDLAutoSelectDigits.Checked = False
                                         ' Auto-select is switched off and a fixed count of 3
                                         ' digits set, and both values are read back from
                                         ' MainOptions after OK.
                                         f.nudDLSelectedDigits.Value = 3
                                         f.btnOK.PerformClick()
                                     End Sub)
            Assert.Contains("Do you want to delete the history of all notes for good?", Watcher.Messages)
            Assert.Equal(0, TableNotes.Rows.Count)
            Assert.False(MainOptions.SaveNotes)
            Assert.False(MainOptions.CarryOverFixCosts)
            Assert.False(MainOptions.DriverLogSelectLastDigits)
            Assert.Equal(3, MainOptions.DriverLogSelectedDigits)
            Assert.Equal("Trip purpose", TableDriverLog.Columns(8).Caption)
            Main.Close()
        End Using
    End Sub

End Class
