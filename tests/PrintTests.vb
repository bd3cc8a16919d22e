''' <summary>
''' Runs the program's print jobs end to end and reads the result back from the PDF printer. Each
''' print test builds a data folder with known costs and trips, starts the main window and lets a
''' DialogWatcher answer the program's dialogs and the print dialog. PrintedText compares the PDF
''' folder against a listing taken before the click, so Before must be taken ahead of the click that
''' starts the job. Handlers post their clicks through ClickThenClose, and an exception from such a
''' click lands in the shared Failure. Dispose resets FullVersion after each test.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    ''' <summary>
    ''' Set by PressOKInPrintDialog so that PrintedText can list the dialogs and messages seen when
    ''' no PDF turns up.
    ''' </summary>
    Shared LastWatcher As DialogWatcher
    ''' <summary>
    ''' Written by the posted click in ClickThenClose and read on each pass of PrintedText's loop
    ''' and in the free-version test.
    ''' </summary>
    Shared Failure As Exception

    ''' <summary>Each test that prints takes the full version's path; the program's free version comes back after it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MainOptions.FullVersion = False
    End Sub

    ''' <summary>A data folder with vehicle 1 ("Testcar") as default, two fuel stops, one repair and three trips (two in March 2024, one in April).</summary>
    Private Shared Sub NewHomeWithData()
        NewHome()
        ' Starting and closing the main window once on the empty folder lets the program create
        ' its folders, such as Preferences, before the options and the vehicle list below are
        ' written over them.
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Main.Close()
        End Using
        ' Vehicle 1 becomes the default and the driver's log warning is turned off; Write_Optionen
        ' saves this for the next StartMain.
        MainOptions.DefVehID = 1
        MainOptions.DriverLogWarning = False
        MainOptions.DriverLogNoWarningCount = 0
        Write_Optionen()
        Directory.CreateDirectory(HomePfad & "Costs")
        Directory.CreateDirectory(HomePfad & "DriverLog")
        ' The one vehicle has ID 1, the same number as DefVehID and as the number given to the
        ' read and write calls below.
        File.WriteAllText(HomePfad & "Preferences/VehicleList.csv", "ID;Name;Mileage;MonServ;MilLastServ;ServInterv;ShowInComparison" & vbCrLf & "1;Testcar;12000;False;0;0;True" & vbCrLf)
        Read_COData(TableExpenses, 1)
        ' The units are entry 0 of each unit list; the main window test expects them printed as km
        ' and l, as in "10600 km (42 l)".
        Dim Km As String = Translate_Unit_Idx_To_Name(0, "Mileage"), Litre As String = Translate_Unit_Idx_To_Name(0, "FuelAmount")
        TableExpenses.Rows.Add("Fuel", #3/5/2024#, 10000, Km, 40.0!, Litre, True, "", 70.0!, "EUR")
        TableExpenses.Rows.Add("Fuel", #3/20/2024#, 10600, Km, 42.0!, Litre, True, "", 73.5!, "EUR")
        TableExpenses.Rows.Add("Repair", #3/22/2024#, 0, Km, 0.0!, Litre, False, "Brakes", 250.25!, "EUR")
        Write_COData(1)
        Read_DriverLog(1)
        ' Each trip is ten text fields, starting with "date | time" for start and end; the April
        ' trip to Lakeside lies outside March, which the driver's log test uses to check the
        ' period.
        TableDriverLog.Rows.Add(CStr(#3/5/2024#) & " | 08:00", CStr(#3/5/2024#) & " | 09:30", "Hometown", "10000", "Harbourcity", "10085", "85", "Business", "Fair", "Miller")
        TableDriverLog.Rows.Add(CStr(#3/6/2024#) & " | 17:00", CStr(#3/6/2024#) & " | 18:30", "Harbourcity", "10085", "Hometown", "10170", "85", "Private", "Home", "")
        TableDriverLog.Rows.Add(CStr(#4/2/2024#) & " | 10:00", CStr(#4/2/2024#) & " | 11:00", "Hometown", "10170", "Lakeside", "10230", "60", "Private", "Swim", "")
        Write_DriverLog(1)
    End Sub

    ''' <summary>Where the PDF printer puts the pages: PDF in the printing user's home (Out ${HOME}/PDF of cups-pdf, the home from the user database).</summary>
    Private Shared Function PdfFolder() As String
        ' Takes the current user's line of the user database and its sixth colon-separated field,
        ' the home directory; First throws if there is no such line.
        Dim Entry As String = File.ReadAllLines("/etc/passwd").First(Function(l) l.StartsWith(Environment.UserName & ":"))
        Return Path.Combine(Entry.Split(":"c)(5), "PDF")
    End Function

    Private Shared Function PdfFiles() As String()
        ' A missing folder gives an empty list, so a folder created by the first job still counts
        ' its file as new.
        Return If(Directory.Exists(PdfFolder()), Directory.GetFiles(PdfFolder(), "*.pdf"), New String() {})
    End Function

    ''' <summary>Waits (at most 30 s) for the PDF of a job started after Before was taken and returns pdftotext's reading of it (with Options).</summary>
    Private Shared Function PrintedText(Before As String(), Optional Options As String = "-layout") As String
        Dim Clock = Diagnostics.Stopwatch.StartNew()
        Do
            ' Pumping messages on each pass keeps the watcher's timer and the posted clicks
            ' running on this thread while the test waits.
            Application.DoEvents()
            ' A failed click ends the wait at once with its exception text rather than after the
            ' timeout.
            Assert.True(Failure Is Nothing, If(Failure Is Nothing, "", Failure.ToString()))
            Dim NewFile As String = PdfFiles().Except(Before).FirstOrDefault()
            If NewFile IsNot Nothing Then
                ' Gives the printer a moment to finish the file; if pdftotext still fails on it,
                ' the nonzero exit code makes the loop try again on a later pass.
                Threading.Thread.Sleep(300)
                ' The trailing "-" makes pdftotext write to standard output, which is read here;
                ' the path is quoted so spaces survive.
                Dim Reader As New Diagnostics.Process With {.StartInfo = New Diagnostics.ProcessStartInfo("pdftotext", Options & " """ & NewFile & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}}
                Reader.Start()
                Dim Text As String = Reader.StandardOutput.ReadToEnd()
                Reader.WaitForExit()
                If Reader.ExitCode = 0 Then Return Text
            End If
            Assert.True(Clock.Elapsed.TotalSeconds < 30, "no PDF in " & PdfFolder() & "; dialogs: " & String.Join(",", LastWatcher.Dialogs) & "; messages: " & String.Join(",", LastWatcher.Messages))
            Threading.Thread.Sleep(200)
        Loop
    End Function

    ''' <summary>Once the dialog's handler has returned, clicks Button and then closes the form if it is still open; an error of the click is kept in Failure.</summary>
    Private Shared Sub ClickThenClose(Dialog As Form, Button As Button)
        ' Cleared before posting, so an error from an earlier click is not reported for this one.
        Failure = Nothing
        ' BeginInvoke queues the click, so the watcher's tick returns before the click opens the
        ' next modal dialog, which the watcher then answers on a later tick.
        Dialog.BeginInvoke(New Action(Sub()
                                          Try
                                              Button.PerformClick()
                                          Catch ex As Exception
                                              Failure = ex
                                          Finally
                                              ' Closes only a dialog the click left open, so a
                                              ' button that closes its own form causes no second
                                              ' close.
                                              If Dialog.Visible Then Dialog.Close()
                                          End Try
                                      End Sub))
    End Sub

    ''' <summary>Lets the watcher press OK in the print dialog (Mono's PrintDialog is a form of the internal type CommonDialog+DialogForm).</summary>
    Private Shared Sub PressOKInPrintDialog(Watcher As DialogWatcher)
        LastWatcher = Watcher
        Watcher.OnCommonDialog(Sub(f) CType(f.AcceptButton, Button).PerformClick())
    End Sub

    ''' <summary>Width and height of the first word box that pdftotext -bbox gives for Word.</summary>
    Private Shared Function WordBox(BboxText As String, Word As String) As Drawing.SizeF
        ' Word goes into the pattern unescaped, so it must be plain text; the groups are xMin,
        ' yMin, xMax and yMax of the first match.
        Dim Found = Text.RegularExpressions.Regex.Match(BboxText, "xMin=""([\d.]+)"" yMin=""([\d.]+)"" xMax=""([\d.]+)"" yMax=""([\d.]+)"">" & Word & "<")
        Assert.True(Found.Success, Word & " not printed")
        Dim v = Enumerable.Range(1, 4).Select(Function(i) Double.Parse(Found.Groups(i).Value, Globalization.CultureInfo.InvariantCulture)).ToArray()
        ' Width is xMax - xMin and height yMax - yMin; a word set sideways comes out taller than
        ' wide.
        Return New Drawing.SizeF(CSng(v(2) - v(0)), CSng(v(3) - v(1)))
    End Function

    <Fact>
    Public Sub MainWindowPrintsTheTickedTablesAndChartsAndKeepsTheTicks()
        NewHomeWithData()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            ' Switched on after the window starts and reset by Dispose; without it, print buttons
            ' open the advert, as the free-version test shows.
            MainOptions.FullVersion = True
            PressOKInPrintDialog(Watcher)
            MainOptions.Check_Chart_3D = False
            ' Chooses all data (index 2) and unticks the fuel-consumption and comparison charts,
            ' leaving mileage ticked, then prints.
            Watcher.OnDialog(Of frmMainPrint)(Sub(f)
                                                  f.cmbPeriod.SelectedIndex = 2
                                                  f.chkGraphFuelCons.Checked = False
                                                  f.chkGraphComp.Checked = False
                                                  ClickThenClose(f, f.btnPrint)
                                              End Sub)
            ' Taken before the click, so only this job's file counts as new.
            Dim Before As String() = PdfFiles()
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnPrint.PerformClick()
            Dim Text As String = PrintedText(Before)
            Assert.Contains("Vehicle: Testcar", Text)
            Assert.Contains("Overview of categories", Text)
            Assert.Contains("Overall total:", Text)
            Assert.Contains("Complete report of vehicle costs", Text)
            Assert.Contains("10600 km (42 l)", Text)
            Assert.Contains("Overview of all costs [EUR]", Text)
            Assert.Contains("Mileage [", Text)
            ' The unticked charts' headings must be missing, and the ticks must be saved to the
            ' options, including the mileage chart that stays on.
            Assert.DoesNotContain("Fuel consumption [", Text)
            Assert.DoesNotContain("Overall costs [", Text)
            Assert.False(MainOptions.Check_PrintGraphFuelCons)
            Assert.False(MainOptions.Check_PrintGraphComp)
            Assert.True(MainOptions.Check_PrintGraphMileage)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CostOverviewPrintDrawsTheSumsItIsGivenNotTheGlobalOnes()
        ' Only an options folder is needed: the chart is drawn straight onto a bitmap, with no
        ' window and no printer.
        Directory.CreateDirectory(NewHome() & "Preferences")
        Read_Optionen()
        ' The global sums are an empty table, so a chart that drew them instead of Sums would show
        ' no Fuel column or slice in the test's grey.
        TableCategorySum = New DataTable
        Dim Sums As New DataTable
        Sums.Columns.Add("Category")
        Sums.Columns.Add("Total", GetType(Single))
        Sums.Columns.Add("Currency")
        Sums.Rows.Add("Fuel", 143.5!, "EUR")
        ' Dark grey 16: the 3D column's faces darken it to 14 and the 3D pie's rim to 12, single hex digits.
        MainOptions.Color_Column_Overview(0) = Drawing.Color.FromArgb(16, 16, 16)
        ' Each item pairs the chart kind passed as the third argument with the grey expected on
        ' the page.
        For Each Column_Face In {New With {.Column = True, .Grey = 14}, New With {.Column = False, .Grey = 12}}
            Using Page As New Drawing.Bitmap(800, 420), Graphic As Drawing.Graphics = Drawing.Graphics.FromImage(Page)
                PrintChart_Overview(Graphic, New Drawing.Rectangle(0, 0, 800, 410), Column_Face.Column, True, Sums)
                Dim Face As Drawing.Color = Drawing.Color.FromArgb(Column_Face.Grey, Column_Face.Grey, Column_Face.Grey)
                ' Scans all 336,000 pixels by index, with x = i Mod 800 and y = i \ 800; one pixel
                ' of the exact colour is enough.
                Assert.True(Enumerable.Range(0, 800 * 420).Any(Function(i) Page.GetPixel(i Mod 800, i \ 800).ToArgb() = Face.ToArgb()), "no face in " & Face.ToString())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub DriverLogPrintsTheTickedColumnsOfTheTripsInThePeriod()
        NewHomeWithData()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            MainOptions.FullVersion = True
            PressOKInPrintDialog(Watcher)
            Watcher.OnDialog(Of frmDriverLog)(Sub(f)
                                                  ' Month with a start of 10 March gives March 2024,
                                                  ' so the April trip must be left out.
                                                  f.dtpDLStart.Value = #3/10/2024#
                                                  f.cmbPeriod.SelectedIndex = 0
                                                  ClickThenClose(f, f.btnPrint)
                                              End Sub)
            Watcher.OnDialog(Of frmDriverLogPrint)(Sub(f)
                                                       ' Ticks only rows 0, 6 and 10 of the twelve in the
                                                       ' first column; the asserts expect destination and
                                                       ' purpose printed and start location left out.
                                                       For Row As Integer = 0 To 11
                                                           f.dgvPrint.Item(0, Row).Value = (Row = 0 Or Row = 6 Or Row = 10)
                                                       Next
                                                       ClickThenClose(f, f.btnPrint)
                                                   End Sub)
            Dim Before As String() = PdfFiles()
            Main.tabMain.SelectedTab = Main.tabTools
            Main.btnDriverLog.PerformClick()
            Dim Text As String = PrintedText(Before)
            Assert.Contains("Driver's log for Testcar", Text)
            Assert.Contains("Destination", Text)
            Assert.Contains("Harbourcity", Text)
            Assert.Contains("Fair", Text)
            Assert.DoesNotContain("Lakeside", Text)
            Assert.DoesNotContain("Start location", Text)
            ' 08:00 is the 5 March trip's start time, so its absence shows the start time was not
            ' printed either.
            Assert.DoesNotContain("08:00", Text)
            Assert.True(MainOptions.PrintPurpose)
            Assert.False(MainOptions.PrintStartLocation)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EvaluationPrintsTheChartShownUprightOrTurned()
        NewHomeWithData()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            MainOptions.FullVersion = True
            PressOKInPrintDialog(Watcher)
            ' Picks all data and the home tab of the evaluation window that btnCostOverview opens,
            ' then prints.
            Watcher.OnDialog(Of frmEvaluation)(Sub(f)
                                                   f.cmbPeriod.SelectedIndex = 2
                                                   f.tabEvaluation.SelectedTab = f.tabHome
                                                   ClickThenClose(f, f.btnPrint)
                                               End Sub)
            Dim Turned As Drawing.SizeF, Upright As Drawing.SizeF
            ' Prints turned, then upright, and keeps the box of the word Fuel from each PDF.
            For Each Normal In {False, True}
                MainOptions.Check_PrintNormal = Normal
                Dim Before As String() = PdfFiles()
                Main.btnCostOverview.PerformClick()
                ' "-bbox" gives each word with its coordinates instead of laid-out text.
                Dim Text As String = PrintedText(Before, "-bbox")
                Assert.Contains(">Evaluation...cost<", Text)
                If Normal Then Upright = WordBox(Text, "Fuel") Else Turned = WordBox(Text, "Fuel")
            Next
            ' Turned, the text runs sideways, so Fuel is taller than wide; upright it is wider
            ' than tall.
            Assert.True(Turned.Height > Turned.Width, "turned: " & Turned.ToString())
            Assert.True(Upright.Width > Upright.Height, "upright: " & Upright.ToString())
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FreeVersionPrintButtonsShowTheAdvert()
        NewHomeWithData()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Dim Shown As New List(Of String)
            ' With FullVersion False, each print path must open frmAdvertiseFullVersion with
            ' FunctionName "Print" instead of a print dialog.
            Watcher.OnDialog(Of frmAdvertiseFullVersion)(Sub(f)
                                                             Shown.Add(f.FunctionName)
                                                             f.Close()
                                                         End Sub)
            Watcher.OnDialog(Of frmDriverLog)(Sub(f) ClickThenClose(f, f.btnPrint))
            Watcher.OnDialog(Of frmEvaluation)(Sub(f)
                                                   f.tabEvaluation.SelectedTab = f.tabHome
                                                   ClickThenClose(f, f.btnPrint)
                                               End Sub)
            Assert.False(MainOptions.FullVersion)
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnPrint.PerformClick()
            Main.tabMain.SelectedTab = Main.tabTools
            Main.btnDriverLog.PerformClick()
            Main.tabMain.SelectedTab = Main.tabEval
            Main.btnFuelConsumption.PerformClick()
            ' Would hold an exception from a posted btnPrint click in the driver's log or
            ' evaluation window.
            Assert.Null(Failure)
            Assert.Equal({"Print", "Print", "Print"}, Shown)
            Assert.DoesNotContain("frmMainPrint", Watcher.Dialogs)
            Assert.DoesNotContain("frmDriverLogPrint", Watcher.Dialogs)
            ' DialogForm is the print dialog's form type, so its absence shows no job reached the
            ' print dialog.
            Assert.DoesNotContain("DialogForm", Watcher.Dialogs)
            Main.Close()
        End Using
    End Sub

End Class
