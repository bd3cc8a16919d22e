Partial Public Class DialogWatcher

    ''' <summary>Answers Mono's open/save file dialogs by typing Path as the file name and pressing Open/Save.</summary>
    Public Sub OnFileDialogPick(Path As String)
        ' The private instance fields and the private OnClickOpenSaveButton method of Mono's
        ' FileDialog are reached by reflection with these flags.
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        OnCommonDialog(Sub(f)
                           ' The callback receives the dialog's form, and its private "owner"
                           ' field holds the FileDialog instance that owns the internal controls
                           ' used below.
                           Dim Owner = f.GetType().GetField("owner", Flags).GetValue(f)
                           ' Any file highlighted in the listing is deselected, so the name typed
                           ' into the combo box is the only choice.
                           CType(GetType(FileDialog).GetField("mwfFileView", Flags).GetValue(Owner), ListView).SelectedItems.Clear()
                           CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Owner), ComboBox).Text = Path
                           ' The Open/Save press is deferred through Later with a Ready that is
                           ' always true, so it runs on the first 50 ms tick rather than inside
                           ' this callback.
                           DriverLogTests.Later(Function() True, Sub() GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Flags).Invoke(Owner, {Nothing, EventArgs.Empty}))
                       End Sub)
    End Sub

End Class

Public Class DriverLogTests

    ''' <summary>
    ''' Opens the driver's log from Main (a new StartWithVehicle by default) with btnDriverLog and
    ''' runs Job on it; the log is closed afterwards.
    ''' A failure inside Job is raised here, after the log has closed.
    ''' </summary>
    Friend Shared Sub WithLog(Watcher As DialogWatcher, Job As Action(Of frmDriverLog), Optional Main As frmMain = Nothing)
        ' Job runs in a timer tick inside the log's modal loop, so an exception there cannot reach
        ' this caller directly; it is kept here and rethrown after the click returns.
        Dim Failure As Exception = Nothing
        ' A window passed in by the caller is left open for the caller; only a window created here
        ' is closed here.
        Dim Own As Boolean = Main Is Nothing
        If Own Then Main = StartWithVehicle()
        ' The handler must be registered before the click because the click does not return until
        ' the log closes. Job waits for f.Enabled so that dialogs shown from the log's Load, such
        ' as the warning, are answered first.
        Watcher.OnDialog(Of frmDriverLog)(Sub(f) Later(Function() f.Enabled, Sub()
                                                                            Try
                                                                                Job(f)
                                                                            Catch ex As Exception
                                                                                Failure = ex
                                                                            End Try
                                                                            ' Closing runs even when Job failed, which ends the
                                                                            ' log's modal loop and lets the click below return.
                                                                            f.Close()
                                                                        End Sub))
        ' Button.PerformClick does nothing unless the button can be selected, so the Tools tab
        ' that holds btnDriverLog is shown first.
        Main.tabMain.SelectedTab = Main.tabTools
        ' The code that follows relies on this call returning only after Job has run and the log
        ' has closed.
        Main.btnDriverLog.PerformClick()
        If Own Then Main.Close()
        ' The failure is wrapped with its own message and kept as InnerException, so its original
        ' stack trace is still available.
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ''' <summary>Starts the main window on a fresh data folder with one default vehicle at 12000 km.</summary>
    Friend Shared Function StartWithVehicle() As frmMain
        NewHome()
        Dim Main As frmMain = StartMain()
        ' Column 2 is the vehicle's mileage, which the tests read back after adding trips; ID 0
        ' must match DefVehID below.
        TableVehicles.Rows.Add(0, "Golf", 12000, False, 0, 0, True)
        ' Making this row the default vehicle is what lets the log prefill the start mileage with
        ' "12000".
        MainOptions.DefVehID = 0
        Return Main
    End Function

    ''' <summary>
    ''' Runs Action from its own timer once Ready holds, outside the watcher's tick, so the modal
    ''' dialogs it opens are answered by the watcher (a dialog shown from a form's Load is answered
    ''' before that form is enabled).
    ''' </summary>
    Friend Shared Sub Later(Ready As Func(Of Boolean), Action As Action)
        ' A WinForms Timer ticks on the UI thread's message loop, so Action runs on the UI thread
        ' even while a modal dialog is pumping messages.
        Dim Clock As New Timer With {.Interval = 50}
        AddHandler Clock.Tick, Sub()
                                   ' Ready is polled on every tick; the timer keeps running until
                                   ' Ready returns True.
                                   If Not Ready() Then Return
                                   ' The timer is stopped and disposed before Action runs, because
                                   ' a modal dialog opened by Action pumps messages and would
                                   ' otherwise let this handler tick again and run Action a second
                                   ' time.
                                   Clock.Stop()
                                   Clock.Dispose()
                                   Action()
                               End Sub
        Clock.Start()
    End Sub

    ''' <summary>Lets the watcher see that a dialog has closed, so the same dialog can be answered again.</summary>
    Friend Shared Sub Settle()
        ' Messages are pumped for 150 ms so that pending timer ticks, including the watcher's, run
        ' on this thread before the test continues.
        Dim Until As Date = Now.AddMilliseconds(150)
        While Now < Until
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>Types a trip into the log's entry fields and presses btnAdd.</summary>
    Friend Shared Sub AddTrip(Log As frmDriverLog, Day As Date, StartTime As String, EndTime As String, StartKm As Integer, EndKm As Integer, Optional From As String = "Home", Optional Dest As String = "Office", Optional Purpose As String = "Meeting", Optional People As String = "Smith")
        Log.dtpDLStart.Value = Day
        Log.dtpDLEnd.Value = Day
        ' The full date and time are built from Day's text plus the "HH:mm" string; CDate parses
        ' with the same current culture that CStr formatted with, e.g. today's date and "08:00".
        Log.dtpDLTimeStart.Value = CDate(CStr(Day) & " " & StartTime)
        Log.dtpDLTimeEnd.Value = CDate(CStr(Day) & " " & EndTime)
        ' Kilometres are entered as text, the same way a user would type them.
        Log.txtMileageStart.Text = CStr(StartKm)
        Log.txtMileageEnd.Text = CStr(EndKm)
        Log.txtDLFrom.Text = From
        Log.txtDLTo.Text = Dest
        Log.txtPurpose.Text = Purpose
        Log.txtPeopleVis.Text = People
        Log.btnAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' Snapshots the driver-log table so the tests can compare its contents before and after an
    ''' action.
    ''' </summary>
    Private Shared Function Trips() As String()
        ' Each row becomes its cell values joined by ";", e.g. "<date> | 08:00;<date> |
        ' 09:00;Home;11900;Office;11950;50;business;Earlier;Smith", so index 8 is the purpose.
        Return TableDriverLog.Rows.Cast(Of DataRow).Select(Function(r) String.Join(";", r.ItemArray.Select(Function(v) CStr(v)))).ToArray()
    End Function

    <Fact>
    Public Sub ALogExportedWithAllColumnsImportsBackAndAnotherLayoutIsRefused()
        ' A unique temporary name keeps parallel or repeated runs from reading each other's
        ' export.
        Dim CsvFile As String = Path.Combine(Path.GetTempPath(), "dl-" & Guid.NewGuid().ToString("N") & ".csv")
        Dim Before, Emptied, After, AfterRefused As String()
        Using Watcher As New DialogWatcher
            ' In the print/export dialog the first cell of every row is ticked, which selects all
            ' columns, and Print is pressed once the handler has returned.
            Watcher.OnDialog(Of frmDriverLogPrint)(Sub(p)
                                                       For Each Row As DataGridViewRow In p.dgvPrint.Rows
                                                           Row.Cells(0).Value = True
                                                       Next
                                                       Later(Function() True, Sub() p.btnPrint.PerformClick())
                                                   End Sub)
            ' The same path answers both the save dialog of the export and the open dialog of the
            ' import.
            Watcher.OnFileDialogPick(CsvFile)
            WithLog(Watcher, Sub(Log)
                                 AddTrip(Log, Today, "08:00", "09:15", 12000, 12042, Purpose:="Visit", People:="Miller")
                                 AddTrip(Log, Today, "10:00", "11:00", 12042, 12100)
                                 Before = Trips()
                                 Log.btnExport.PerformClick()
                                 ' All trips are deleted so that the import alone has to bring
                                 ' them back.
                                 Log.dgvDLTable.SelectAll()
                                 Log.btnDelete.PerformClick()
                                 Emptied = Trips()
                                 Log.btnImport.PerformClick()
                                 After = Trips()
                                 ' The grid, not only the table, must show both imported trips
                                 ' again.
                                 Assert.Equal(2, Log.dgvDLTable.Rows.Count)

                                 ' The watcher has to see the previous file dialog close before it
                                 ' will answer the next import.
                                 Settle()
                                 ' The file is overwritten with a header of different columns; the
                                 ' import must refuse it, report "Nothing was imported" and leave
                                 ' the two trips unchanged.
                                 File.WriteAllLines(CsvFile, {"Category;Date;Remarks;Amount;Currency", "Fuel;" & CStr(Today) & ";x;50;EUR"})
                                 Log.btnImport.PerformClick()
                                 AfterRefused = Trips()
                             End Sub)
            ' Messages holds the message-box texts the watcher answered during the test.
            Assert.Contains(Watcher.Messages, Function(m) m.Contains("Nothing was imported"))
        End Using
        Assert.Equal(2, Before.Length)
        Assert.Empty(Emptied)
        Assert.Equal(Before, After)
        Assert.Equal(Before, AfterRefused)
        File.Delete(CsvFile)
    End Sub

    <Fact>
    Public Sub OpeningShowsTheWarningTakesTheVehiclesMileageAndInfoShowsTheWarningAgain()
        Dim Mileage As String = Nothing
        Using Watcher As New DialogWatcher
            WithLog(Watcher, Sub(Log)
                                 ' The start mileage is read straight after opening; it should
                                 ' come from the default vehicle's 12000 km.
                                 Mileage = Log.txtMileageStart.Text
                                 Log.tabDLMenu.SelectedTab = Log.tabTools
                                 ' Info on the Tools tab shows the warning again, so the warning
                                 ' is expected twice: once on opening and once here.
                                 Log.btnInfo.PerformClick()
                             End Sub)
            Assert.Equal(2, Watcher.Dialogs.Where(Function(d) d = "frmDriverLogWarning").Count())
        End Using
        Assert.Equal("12000", Mileage)
    End Sub

    <Fact>
    Public Sub WithTheWarningSwitchedOffItShowsAfterFiveSkips()
        Using Watcher As New DialogWatcher, Main As frmMain = StartWithVehicle()
            ' With the warning switched off and the skip count one below
            ' DriverLogNoWarningCountLimit, the first opening is expected to skip the warning and
            ' the second to show it and reset the count to 0.
            MainOptions.DriverLogWarning = False
            MainOptions.DriverLogNoWarningCount = DriverLogNoWarningCountLimit - 1
            WithLog(Watcher, Sub(Log)
                             End Sub, Main)
            Assert.DoesNotContain("frmDriverLogWarning", Watcher.Dialogs)
            ' The watcher has to see the log close before the same form can be answered again.
            Settle()
            WithLog(Watcher, Sub(Log)
                             End Sub, Main)
            Assert.Contains("frmDriverLogWarning", Watcher.Dialogs)
            Assert.Equal(0, MainOptions.DriverLogNoWarningCount)
            ' Main was created here, not by WithLog, so it has to be closed explicitly.
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AddedTripsLandInDateOrderWithTheirDistanceAndTheVehicleFollows()
        ' Starting from the first of the month keeps both trip days inside the month the log
        ' shows.
        Dim First As Date = New Date(Today.Year, Today.Month, 1)
        Dim VehicleAfterFirst As Object = Nothing
        Dim Rows, AfterRefused As String() 
        Using Watcher As New DialogWatcher
            WithLog(Watcher, Sub(Log)
                                 AddTrip(Log, First.AddDays(1), "08:00", "09:00", 12000, 12042)
                                 ' After the first trip the vehicle's mileage follows the trip's
                                 ' end value, 12042.
                                 VehicleAfterFirst = TableVehicles.Rows(0)(2)
                                 ' This trip is dated a day earlier and added second; it is
                                 ' expected as row 0 with distance 11950 - 11900 = 50, which shows
                                 ' that rows are ordered by date.
                                 AddTrip(Log, First, "08:00", "09:00", 11900, 11950, Purpose:="Earlier")
                                 Rows = Trips()
                                 ' The end (12000) is below the start (12100), so the trip is
                                 ' refused with a message and the table stays as before.
                                 AddTrip(Log, First.AddDays(1), "10:00", "11:00", 12100, 12000)
                                 AfterRefused = Trips()
                             End Sub)
            Assert.Contains(Watcher.Messages, Function(m) m.Contains("lower than at the beginning"))
        End Using
        Assert.Equal(12042, CInt(VehicleAfterFirst))
        Assert.Equal(2, Rows.Length)
        ' "business" appears in the row even though AddTrip never sets it.
        Assert.StartsWith(CStr(First) & " | 08:00;" & CStr(First) & " | 09:00;Home;11900;Office;11950;50;business;Earlier;Smith", Rows(0))
        Assert.Contains(";12000;Office;12042;42;", Rows(1))
        Assert.Equal(Rows, AfterRefused)
    End Sub

    <Fact>
    Public Sub ATripIsChangedMovedAndDeleted()
        Dim First As Date = New Date(Today.Year, Today.Month, 1)
        Dim Changed, Moved, Deleted As String()
        Using Watcher As New DialogWatcher
            ' Editing the end kilometres to 12040 is expected to recompute the distance to 12040 -
            ' 12000 = 40, while the times stay unchanged.
            Watcher.OnDialog(Of frmDriverLogChangeItem)(Sub(c)
                                                            c.txtPurpose.Text = "Changed"
                                                            c.txtMileageEnd.Text = "12040"
                                                            c.btnOK.PerformClick()
                                                        End Sub)
            WithLog(Watcher, Sub(Log)
                                 AddTrip(Log, First, "08:00", "09:00", 12000, 12042, Purpose:="A")
                                 AddTrip(Log, First, "10:00", "11:00", 12042, 12100, Purpose:="B")
                                 Log.dgvDLTable.ClearSelection()
                                 ' Only trip A is selected, so Change edits just that row.
                                 Log.dgvDLTable.Rows(0).Selected = True
                                 Log.btnChange.PerformClick()
                                 Changed = Trips()
                                 Log.dgvDLTable.ClearSelection()
                                 Log.dgvDLTable.Rows(1).Selected = True
                                 ' Trip B moves from row 1 to row 0.
                                 Log.btnItemUp.PerformClick()
                                 Moved = Trips()
                                 ' Deleting after the move removes trip B and leaves only the
                                 ' changed trip A, as the assertions below expect.
                                 Log.btnDelete.PerformClick()
                                 Deleted = Trips()
                             End Sub)
        End Using
        Assert.Contains(";12000;Office;12040;40;business;Changed;", Changed(0))
        Assert.StartsWith(CStr(First) & " | 08:00;" & CStr(First) & " | 09:00;", Changed(0))
        Assert.Contains(";B;", Moved(0))
        Assert.Equal(1, Deleted.Length)
        Assert.Contains(";Changed;", Deleted(0))
    End Sub

    <Fact>
    Public Sub SelectedTripsAreSummed()
        Dim First As Date = New Date(Today.Year, Today.Month, 1)
        Dim Summary As String = Nothing
        Using Watcher As New DialogWatcher
            WithLog(Watcher, Sub(Log)
                                 AddTrip(Log, First, "08:00", "09:00", 12000, 12042)
                                 AddTrip(Log, First.AddDays(1), "10:00", "11:00", 12042, 12100)
                                 ' Selecting all rows updates lblSummary: 42 + 58 = 100 km over
                                 ' the range from the first to the last trip date.
                                 Log.dgvDLTable.SelectAll()
                                 Summary = Log.lblSummary.Text
                             End Sub)
        End Using
        Assert.Equal("2 journeys selected / " & CStr(First) & " - " & CStr(First.AddDays(1)) & " / total 100 km traveled", Summary)
    End Sub

    <Fact>
    Public Sub TheDatePickerMovesTheShownMonthAndThePeriodBoxShowsTheAdvert()
        Dim First As Date = New Date(Today.Year, Today.Month, 1)
        Dim ThisMonth, LastMonth As Integer
        Dim Advert As String = Nothing
        Using Watcher As New DialogWatcher
            ' When the advert form opens, the name of the feature it offers is recorded and the
            ' form is closed.
            Watcher.OnDialog(Of frmAdvertiseFullVersion)(Sub(a)
                                                             Advert = a.FunctionName
                                                             a.Close()
                                                         End Sub)
            WithLog(Watcher, Sub(Log)
                                 AddTrip(Log, First.AddMonths(-1), "08:00", "09:00", 12000, 12042)
                                 AddTrip(Log, First, "08:00", "09:00", 12042, 12100)
                                 ' Only this month's trip is shown, so the grid has one row
                                 ' although the table holds two.
                                 ThisMonth = Log.dgvDLTable.Rows.Count
                                 ' Moving the start picker to a day in the previous month shows
                                 ' that month instead, again with one trip.
                                 Log.dtpDLStart.Value = First.AddMonths(-1).AddDays(3)
                                 LastMonth = Log.dgvDLTable.Rows.Count
                                 ' Clicking the period box is expected to open the full-version
                                 ' advert for a user-defined period.
                                 JoinTests.ClickOn(Log.tabHome, Log.cmbPeriod)
                             End Sub)
        End Using
        Assert.Equal(1, ThisMonth)
        Assert.Equal(1, LastMonth)
        Assert.Equal("User defined period of time", Advert)
    End Sub

    <Fact>
    Public Sub ResetWidthsAndClosingKeepsTheWidthsAndTheDigits()
        Dim Reset As Integer
        Using Watcher As New DialogWatcher
            WithLog(Watcher, Sub(Log)
                                 ' Column 2 is widened first so that the reset has something
                                 ' visible to undo.
                                 Log.dgvDLTable.Columns(2).Width = 200
                                 Log.cmnResetColWidth.PerformClick()
                                 Reset = Log.dgvDLTable.Columns(2).Width
                                 ' Four trips of 150 km each, chained end to start from 12000.
                                 For Each Km In {12000, 12150, 12300, 12450}
                                     AddTrip(Log, Today, "08:00", "09:00", Km, Km + 150)
                                 Next
                                 ' This width is set just before the log closes, so the option
                                 ' checked afterwards can only come from the log saving its widths
                                 ' on closing.
                                 Log.dgvDLTable.Columns(4).Width = 222
                             End Sub)
        End Using
        Assert.Equal(CInt(DefaultWidthStartLocation), Reset)
        Assert.Equal(222, CInt(MainOptions.ColWidthDestination))
        Assert.Equal(3, MainOptions.DriverLogSelectedDigits)
    End Sub

    ''' <summary>Types Text into Box as a user would: the text, then the key-up of its last key.</summary>
    Private Shared Sub TypeInto(Box As TextBox, Text As String)
        Box.Text = Text
        ' The caret is put at the end, where it would be after typing.
        Box.SelectionStart = Text.Length
        ' OnKeyUp is protected, so it is invoked by reflection to raise KeyUp as a real key-up
        ' would; the test expects the box to complete "Br" to "Bremen" from earlier entries.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {New KeyEventArgs(Keys.A)})
    End Sub

    <Fact>
    Public Sub PlacesPurposeAndPeopleAreSuggestedAfterARestart()
        Dim Suggested As String() = Nothing
        Using Watcher As New DialogWatcher
            Using Main As frmMain = StartWithVehicle()
                ' In the first session one trip is added with the values that should be suggested
                ' later.
                WithLog(Watcher, Sub(Log) AddTrip(Log, Today, "08:00", "09:00", 12000, 12042, "Hamburg", "Bremen", "Customer visit", "Miller"), Main)
                Main.Close()
            End Using
            Settle()
            ' StartMain without NewHome keeps the data folder of the first session, so this window
            ' loads what the first one saved.
            Using Main As frmMain = StartMain()
                WithLog(Watcher, Sub(Log)
                                     TypeInto(Log.txtDLFrom, "Br")
                                     TypeInto(Log.txtDLTo, "Ha")
                                     TypeInto(Log.txtPurpose, "Cu")
                                     TypeInto(Log.txtPeopleVis, "Mi")
                                     ' The texts are read after each key-up and should hold the
                                     ' completed entries.
                                     Suggested = {Log.txtDLFrom.Text, Log.txtDLTo.Text, Log.txtPurpose.Text, Log.txtPeopleVis.Text}
                                 End Sub, Main)
                Main.Close()
            End Using
        End Using
        Assert.Equal({"Bremen", "Hamburg", "Customer visit", "Miller"}, Suggested)
    End Sub

    <Fact>
    Public Sub RenamedColumnsFromTheOptionsShowInTheLog()
        Dim Tab As String = Nothing
        Dim Label, Header As String
        Using Watcher As New DialogWatcher
            ' The rename dialog is answered with the new name "Reason".
            Watcher.OnDialog(Of frmMiscChangeName)(Sub(n)
                                                       n.txtName.Text = "Reason"
                                                       n.btnOK.PerformClick()
                                                   End Sub)
            ' In the options dialog the selected tab is recorded, the first driver-log category is
            ' renamed through btnDLChange, and the options are confirmed with OK.
            Watcher.OnDialog(Of frmOptions)(Sub(o) Later(Function() True, Sub()
                                                                              Tab = o.tabOptions.SelectedTab.Name
                                                                              o.lstDLCateg.SelectedIndex = 0
                                                                              o.btnDLChange.PerformClick()
                                                                              o.btnOK.PerformClick()
                                                                          End Sub))
            WithLog(Watcher, Sub(Log)
                                 AddTrip(Log, Today, "08:00", "09:00", 12000, 12042)
                                 ' OnDoubleClick is protected, so it is invoked by reflection;
                                 ' double-clicking the purpose label is what opens the options.
                                 GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Log.lblPurpose, {EventArgs.Empty})
                                 Label = Log.lblPurpose.Text
                                 ' Column 8 is the purpose column, matching index 8 in the Trips
                                 ' snapshot.
                                 Header = Log.dgvDLTable.Columns(8).HeaderText
                             End Sub)
        End Using
        ' The options are expected to open directly on the driver-log tab.
        Assert.Equal("tabDriverLog", Tab)
        Assert.Equal("Reason", Label)
        Assert.Equal("Reason", Header)
    End Sub

End Class
