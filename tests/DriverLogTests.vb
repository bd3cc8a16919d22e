Partial Public Class DialogWatcher

    ''' <summary>Answers Mono's open/save file dialogs by typing Path as the file name and pressing Open/Save.</summary>
    Public Sub OnFileDialogPick(Path As String)
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim FormType As Type = GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic)
        Handlers(FormType) = Sub(f)
                                 Dim Owner = FormType.GetField("owner", Flags).GetValue(f)
                                 CType(GetType(FileDialog).GetField("mwfFileView", Flags).GetValue(Owner), ListView).SelectedItems.Clear()
                                 CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Owner), ComboBox).Text = Path
                                 DriverLogTests.Later(Function() True, Sub() GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Flags).Invoke(Owner, {Nothing, EventArgs.Empty}))
                             End Sub
    End Sub

End Class

Public Class DriverLogTests

    ''' <summary>
    ''' Starts the main window on a fresh data folder with one vehicle (mileage 12000) as the default,
    ''' opens the driver's log with btnDriverLog and runs Job on it; the log is closed afterwards.
    ''' A failure inside Job is raised here, after the log has closed.
    ''' </summary>
    Friend Shared Sub WithLog(Watcher As DialogWatcher, Job As Action(Of frmDriverLog), Optional Main As frmMain = Nothing)
        Dim Failure As Exception = Nothing
        Dim Own As Boolean = Main Is Nothing
        If Own Then
            NewHome()
            Main = StartMain()
            TableVehicles.Rows.Add(0, "Golf", 12000, False, 0, 0, True)
            MainOptions.DefVehID = 0
        End If
        Watcher.OnDialog(Of frmDriverLog)(Sub(f) Later(Function() f.Enabled, Sub()
                                                                            Try
                                                                                Job(f)
                                                                            Catch ex As Exception
                                                                                Failure = ex
                                                                            End Try
                                                                            f.Close()
                                                                        End Sub))
        Main.tabMain.SelectedTab = Main.tabTools
        Main.btnDriverLog.PerformClick()
        If Own Then Main.Close()
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ''' <summary>
    ''' Runs Action from its own timer once Ready holds, outside the watcher's tick, so the modal
    ''' dialogs it opens are answered by the watcher (a dialog shown from a form's Load is answered
    ''' before that form is enabled).
    ''' </summary>
    Friend Shared Sub Later(Ready As Func(Of Boolean), Action As Action)
        Dim Clock As New Timer With {.Interval = 50}
        AddHandler Clock.Tick, Sub()
                                   If Not Ready() Then Return
                                   Clock.Stop()
                                   Clock.Dispose()
                                   Action()
                               End Sub
        Clock.Start()
    End Sub

    ''' <summary>Lets the watcher see that a dialog has closed, so the same dialog can be answered again.</summary>
    Friend Shared Sub Settle()
        Dim Until As Date = Now.AddMilliseconds(150)
        While Now < Until
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>Types a trip into the log's entry fields and presses btnAdd.</summary>
    Friend Shared Sub AddTrip(Log As frmDriverLog, Day As Date, StartTime As String, EndTime As String, StartKm As Integer, EndKm As Integer, Optional From As String = "Home", Optional Dest As String = "Office", Optional Purpose As String = "Meeting", Optional People As String = "Smith")
        Log.dtpDLStart.Value = Day
        Log.dtpDLEnd.Value = Day
        Log.dtpDLTimeStart.Value = CDate(CStr(Day) & " " & StartTime)
        Log.dtpDLTimeEnd.Value = CDate(CStr(Day) & " " & EndTime)
        Log.txtMileageStart.Text = CStr(StartKm)
        Log.txtMileageEnd.Text = CStr(EndKm)
        Log.txtDLFrom.Text = From
        Log.txtDLTo.Text = Dest
        Log.txtPurpose.Text = Purpose
        Log.txtPeopleVis.Text = People
        Log.btnAdd.PerformClick()
    End Sub

    Private Shared Function Trips() As String()
        Return TableDriverLog.Rows.Cast(Of DataRow).Select(Function(r) String.Join(";", r.ItemArray.Select(Function(v) CStr(v)))).ToArray()
    End Function

    <Fact>
    Public Sub ALogExportedWithAllColumnsImportsBackAndAnotherLayoutIsRefused()
        Dim CsvFile As String = Path.Combine(Path.GetTempPath(), "dl-" & Guid.NewGuid().ToString("N") & ".csv")
        Dim Before, Emptied, After, AfterRefused As String()
        Using Watcher As New DialogWatcher
            Watcher.OnDialog(Of frmDriverLogPrint)(Sub(p)
                                                       For Each Row As DataGridViewRow In p.dgvPrint.Rows
                                                           Row.Cells(0).Value = True
                                                       Next
                                                       Later(Function() True, Sub() p.btnPrint.PerformClick())
                                                   End Sub)
            Watcher.OnFileDialogPick(CsvFile)
            WithLog(Watcher, Sub(Log)
                                 AddTrip(Log, Today, "08:00", "09:15", 12000, 12042, Purpose:="Visit", People:="Miller")
                                 AddTrip(Log, Today, "10:00", "11:00", 12042, 12100)
                                 Before = Trips()
                                 Log.btnExport.PerformClick()
                                 Log.dgvDLTable.SelectAll()
                                 Log.btnDelete.PerformClick()
                                 Emptied = Trips()
                                 Log.btnImport.PerformClick()
                                 After = Trips()
                                 Assert.Equal(2, Log.dgvDLTable.Rows.Count)

                                 Settle()
                                 File.WriteAllLines(CsvFile, {"Category;Date;Remarks;Amount;Currency", "Fuel;" & CStr(Today) & ";x;50;EUR"})
                                 Log.btnImport.PerformClick()
                                 AfterRefused = Trips()
                             End Sub)
            Assert.Contains(Watcher.Messages, Function(m) m.Contains("Nothing was imported"))
        End Using
        Assert.Equal(2, Before.Length)
        Assert.Empty(Emptied)
        Assert.Equal(Before, After)
        Assert.Equal(Before, AfterRefused)
        File.Delete(CsvFile)
    End Sub

End Class
