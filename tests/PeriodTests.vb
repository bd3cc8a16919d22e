''' <summary>
''' Checks how Determine_StartEndDates and Determine_StartEndDates_DriverLog turn a period choice
''' into the start and end dates they change through their arguments. PeriodBox builds a combo box
''' whose selected index stands for the period. Expenses builds a table whose Date column holds
''' dates as text. Month and year read the reference date from the picker of the global FormMain or
''' FormDriverLog, so those tests assign the window first. All data spans the table's dates, and
''' user defined opens frmMiscStartEndDate, which a DialogWatcher answers.
''' </summary>
Public Class PeriodTests

    ''' <summary>
    ''' Index goes straight to SelectedIndex, so -1 gives a box with nothing selected; 0 to 3 are
    ''' month, year, all data and user defined, in the order added.
    ''' </summary>
    Private Shared Function PeriodBox(Index As Integer) As ComboBox
        Dim Box As New ComboBox
        Box.Items.AddRange({"month", "year", "all data", "user defined"})
        Box.SelectedIndex = Index
        Return Box
    End Function

    ''' <summary>
    ''' Both columns are untyped strings, so each date is stored as text in a Fuel row; with no
    ''' arguments the table has columns but no rows.
    ''' </summary>
    Private Shared Function Expenses(ParamArray Dates() As Date) As DataTable
        Dim Table As New DataTable
        Table.Columns.Add("Category")
        Table.Columns.Add("Date")
        For Each d In Dates
            Table.Rows.Add("Fuel", CStr(d))
        Next
        Return Table
    End Function

    <Fact>
    Public Sub MonthAndYearFollowTheMainWindowsDateWithoutTimeOfDay()
        FormMain = New frmMain
        ' The time 14:30 is set so the expected midnight bounds show that the time of day is
        ' dropped; February 2024 has 29 days, so the month end also checks the leap year.
        FormMain.dtpDate.Value = New Date(2024, 2, 10, 14, 30, 0)
        Dim StartDate, EndDate As Date
        Determine_StartEndDates(StartDate, EndDate, Expenses(), PeriodBox(0), True)
        Assert.Equal(New Date(2024, 2, 1), StartDate)
        Assert.Equal(New Date(2024, 2, 29), EndDate)
        Determine_StartEndDates(StartDate, EndDate, Expenses(), PeriodBox(1), True)
        Assert.Equal(New Date(2024, 1, 1), StartDate)
        Assert.Equal(New Date(2024, 12, 31), EndDate)
    End Sub

    <Fact>
    Public Sub AllDataSpansTheTablesDatesAndAnEmptyTableKeepsTheDates()
        Dim StartDate, EndDate As Date
        ' The dates are out of order, so the expected 11/20/2023 to 5/3/2024 shows the range is
        ' the column's minimum and maximum, not its first and last row.
        Determine_StartEndDates(StartDate, EndDate, Expenses(#5/3/2024#, #11/20/2023#, #1/15/2024#), PeriodBox(2), True)
        Assert.Equal(#11/20/2023#, StartDate)
        Assert.Equal(#5/3/2024#, EndDate)
        ' An empty table gives no range, and the expected values are those of the call before, so
        ' the dates are left as they were.
        Determine_StartEndDates(StartDate, EndDate, Expenses(), PeriodBox(2), True)
        Assert.Equal(#11/20/2023#, StartDate)
        Assert.Equal(#5/3/2024#, EndDate)
    End Sub

    <Fact>
    Public Sub NoSelectionOrUserDefinedWithoutAskingKeepsTheDates()
        Dim StartDate As Date = #3/1/2024#, EndDate As Date = #3/9/2024#
        ' Neither False for user defined nor index -1 may change the dates, even with a 2020 row
        ' in the table.
        Determine_StartEndDates(StartDate, EndDate, Expenses(#1/1/2020#), PeriodBox(3), False)
        Determine_StartEndDates(StartDate, EndDate, Expenses(#1/1/2020#), PeriodBox(-1), True)
        Determine_StartEndDates_DriverLog(StartDate, EndDate, PeriodBox(-1), True)
        Assert.Equal(#3/1/2024#, StartDate)
        Assert.Equal(#3/9/2024#, EndDate)
    End Sub

    <Fact>
    Public Sub UserDefinedAsksForTheDatesAndCancelKeepsThem()
        Dim StartDate As Date = #3/1/2024#, EndDate As Date = #3/9/2024#
        Using Watcher As New DialogWatcher
            ' The handler fills both pickers of the modal dialog and presses OK; their values are
            ' expected back in StartDate and EndDate.
            Watcher.OnDialog(Of frmMiscStartEndDate)(Sub(f)
                                                         f.dtpEndDate.Value = #6/30/2024#
                                                         f.dtpStartDate.Value = #4/2/2024#
                                                         f.btnOK.PerformClick()
                                                     End Sub)
            Determine_StartEndDates(StartDate, EndDate, Expenses(), PeriodBox(3), True)
            Assert.Equal(#4/2/2024#, StartDate)
            Assert.Equal(#6/30/2024#, EndDate)

            ' Registering for the same form type replaces the OK handler; pressing btnAbbrechen
            ' must keep the dates from the first call.
            Watcher.OnDialog(Of frmMiscStartEndDate)(Sub(f) f.btnAbbrechen.PerformClick())
            Determine_StartEndDates_DriverLog(StartDate, EndDate, PeriodBox(3), True)
            Assert.Equal(#4/2/2024#, StartDate)
            Assert.Equal(#6/30/2024#, EndDate)
        End Using
    End Sub

    <Fact>
    Public Sub DriverLogPeriodsUseItsDatePickerAndItsTripsInAnyOrder()
        FormDriverLog = New frmDriverLog
        ' The driver's log month comes from dtpDLStart on FormDriverLog, not the main window: 24
        ' Dec 2023 at 09:00 gives 1 to 31 December at midnight.
        FormDriverLog.dtpDLStart.Value = New Date(2023, 12, 24, 9, 0, 0)
        Dim StartDate, EndDate As Date
        Determine_StartEndDates_DriverLog(StartDate, EndDate, PeriodBox(0), True)
        Assert.Equal(New Date(2023, 12, 1), StartDate)
        Assert.Equal(New Date(2023, 12, 31), EndDate)

        TableDriverLog = New DataTable
        TableDriverLog.Columns.Add("Start")
        TableDriverLog.Columns.Add("Ende")
        ' The later trip is added first, and the span runs from the earliest Start (10 Jan) to the
        ' latest Ende (6 Feb), so both columns' "date | time" text must be read.
        TableDriverLog.Rows.Add(CStr(#2/5/2024#) & " | 08:00", CStr(#2/6/2024#) & " | 18:00")
        TableDriverLog.Rows.Add(CStr(#1/10/2024#) & " | 07:30", CStr(#1/10/2024#) & " | 09:00")
        Determine_StartEndDates_DriverLog(StartDate, EndDate, PeriodBox(2), True)
        Assert.Equal(#1/10/2024#, StartDate)
        Assert.Equal(#2/6/2024#, EndDate)
    End Sub

End Class
