' Loads and saves the program's settings and data, moving them between the public module variables
' and files under HomePfad. Options, categories and currencies are stored as length-prefixed
' binary strings; the vehicle list, expenses, carry-over expenses and driver logs are
' semicolon-separated text; notes are XML. Each Read_ routine fills one shared variable
' (MainOptions, Categories, Currencies or a DataTable), and the matching Write_ routine saves that
' same variable, so the field order inside each pair must match exactly. Table readers first
' define the columns and then pass the file to Read_CSV_DEF, which reads the format Write_CSV
' produces. Create_Ordner must have run before any writer, because the writers open files in the
' Costs, DriverLog and Preferences folders without creating those folders.
Imports System.IO
Imports System.Text
Imports System.Xml

Module mdlDataInOut

#Region "--- --- ---   UDT Definitions   --- --- ---"

    ' For fuel consumption-calculations
    Structure Verbrauch
        Dim Datum As Date           ' Date
        Dim KmStand As Integer      ' Milage
        Dim Liter As Single         ' Amount of fuel
        Dim Vollgetankt As Boolean  ' Filled up?
        Dim Kosten As Single        ' Fuel costs
        Dim KraftstVerbr As Single  ' Fuel consumption
        Dim KMGefahren As Integer   ' Driven milage
    End Structure

    ' For currency exchange-calculations
    Structure Waehr
        Dim Name As String      ' Name
        Dim Faktor As Single    ' Exchange rate to default currency
        Dim Datum As Date       ' Date of the last update
    End Structure

    Structure Categ
        Dim Name As String
        Dim Remarks() As String ' Remarks
    End Structure

    Structure VehicleComparisonData
        Dim VehID As Integer
        Dim VehName As String
        Dim FuelConsAvg As Single
        Dim FuelConsMax As Single
        Dim FuelConsMin As Single
        Dim CategName() As String
        Dim Costs() As Single
    End Structure

    ' Stores default options
    Structure Options

        ''' <summary>
        ''' Only the currency's name, factor and date are persisted, as the first three strings of
        ''' the options file and in that order.
        ''' </summary>
        Dim DefCurr As Waehr            ' Default currency
        Dim DefVehID As Integer         ' Default vehicle (ID)
        Dim Language As String          ' Language
        ''' <summary>
        ''' Read_Optionen sets this to True for the CD and ST application types, whatever value was
        ''' stored.
        ''' </summary>
        Dim FullVersion As Boolean      ' Full version?
        ''' <summary>
        ''' The saved values are the main window's location at the last save; Read_Optionen resets
        ''' them to 150,150 when they lie off the primary screen.
        ''' </summary>
        Dim StartPosX As Single         ' Start position (X)
        Dim StartPosY As Single         ' Start position (Y)
        Dim SaveNotes As Boolean        ' Save notes (true/false)
        Dim CarryOverFixCosts As Boolean    ' Carry over fixed costs (true/false)
        Dim DefaultPath As String       ' Default save path
        Dim DefPeriod As Integer        ' Default savinging period (index)
        Dim UnitMileage As Integer      ' Unit for milage (index)
        Dim UnitFuelAmount As Integer               ' Unit for amount of fuel (index)
        Dim UnitFuelConsumption As Integer          ' Unit for fuel consumption (index)
        ' Driver Log
        Dim DriverLogWarning As Boolean  ' Show table warning (true/false)
        ''' <summary>
        ''' Starts at DriverLogNoWarningCountLimit when the defaults are used.
        ''' </summary>
        Dim DriverLogNoWarningCount As Integer  ' Count of table warning-message 
        Dim DriverLogTimeFormat As Integer  ' Time-format to display (index)
        Dim DriverLogType As Integer        ' Default driving type (index)
        Dim DriverLogSelectLastDigits As Boolean    ' Selection mode of DriverLogSelectedDigits (true /false)
        Dim DriverLogSelectedDigits As Integer      ' Selection of digits to read from date/time-cells
        ' Data-Tables
        Dim ColWidthCateg As Single             ' Column-width "Categories"
        Dim ColWidthDate As Single              ' Column-width "Date"
        Dim ColWidthRemarks As Single           ' Column-width "Remarks"
        Dim ColWidthAmount As Single            ' Column-width "Amount"
        Dim ColWidthCurrency As Single          ' Column-width "Currency"
        Dim ColWidthStart As Single             ' Column-width "Start"
        Dim ColWidthEnd As Single               ' Column-width "End"
        Dim ColWidthStartLocation As Single     ' Column-width "Start location"
        Dim ColwidthStartKm As Single           ' Column-width "Start Mileage"
        Dim ColWidthDestination As Single       ' Column-width "Destination"
        Dim ColWidthEndKm As Single             ' Column-width "End Mileage"
        Dim ColWidthKmDriven As Single          ' Column-width "Mileage driven"
        Dim ColWidthType As Single              ' Column-width "Type"
        Dim ColWidthPurpose As Single           ' Column-width "Purpose"
        Dim ColWidthPeopleVisited As Single     ' Column-width "People visited"
        ' Printer options
        Dim PrintStartDate As Boolean           ' Print start date
        Dim PrintEndDate As Boolean             ' Print end date
        Dim PrintStartTime As Boolean           ' Print start time
        Dim PrintEndTime As Boolean             ' Print end time
        Dim PrintStartLocation As Boolean       ' Print start location
        Dim PrintStartKm As Boolean             ' Print start mileage
        Dim PrintDestination As Boolean         ' Print destination
        Dim PrintEndKm As Boolean               ' Print end mileage
        Dim PrintKmDriven As Boolean            ' Print mileage driven
        Dim PrintType As Boolean                ' Print type
        Dim PrintPurpose As Boolean             ' Print purpose
        Dim PrintPeopleVisited As Boolean       ' Print people visited
        ' Fuel expenses
        Dim Color_Background_Fuel As Color
        Dim Color_Column_FuelConsumption As Color
        Dim Color_Line_FuelCost As Color
        Dim Color_Column_Mileage As Color

        Dim Check_ShowValues_Fuel As Boolean
        Dim Check_Chart_3D_Fuel As Boolean
        Dim Check_MinMaxHighlight As Boolean
        Dim Check_Gridline_Fuel As Boolean
        ' Comparisons - Overview
        Dim Color_Background_Overview As Color
        ''' <summary>
        ''' Read_Optionen sizes this to ten entries (0 to 9), and both options routines loop over
        ''' every entry, so this length fixes how many colour strings the options file holds.
        ''' </summary>
        Dim Color_Column_Overview() As Color
        Dim Check_ShowValues_Overview As Boolean
        Dim Check_Column_Chart As Boolean
        Dim Check_Chart_3D As Boolean
        ' Comparisons - expenses
        Dim Color_Background_Comparison As Color
        ''' <summary>
        ''' Sized, read and written exactly like Color_Column_Overview, with ten entries that
        ''' directly follow the comparison background colour in the file.
        ''' </summary>
        Dim Color_Column_Comparison() As Color
        Dim Check_ShowValues_Comparison As Boolean
        Dim Check_DivideCosts_Comparison As Boolean
        Dim Check_3D_Comparison As Boolean
        Dim Check_ShowMinMax_Comparison As Boolean
        ' Print sheet
        Dim Check_PrintNormal As Boolean
        Dim Check_PrintTableOverView As Boolean
        Dim Check_PrintTable As Boolean
        Dim Check_PrintGraphFuelCons As Boolean
        Dim Check_PrintGraphOverview As Boolean
        Dim Check_PrintGraphMileage As Boolean
        Dim Check_PrintGraphComp As Boolean

    End Structure

#End Region

#Region "--- --- ---   Variables & Constants   --- --- ---"

    ' Application Type (CarOrganizer Driving Log Only (DL) / DL & Driving Costs Calculation only (CD) / Complete Package (ST))
    Public ApplicationType As String = "DL"

    ' Title of CarOrganizer
    Public MsgTitle As String = "CarOrganizer 3.0"

    ' Home-path
    Public HomePfad As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\CarOrganizer\"

    ' Options (default)
    Public MainOptions As Options

    ' Price of the full verion
    Public PriceFullVersion As Single = 4.79

    ' Factor to convert miles into kilometres 
    Public FactorMilesKm As Single = 1.609344

    ' Number of trips until the warning message is displayed
    Public DriverLogNoWarningCountLimit As Integer = 5

    ' Link to the documentation
    Public LinkToDocumentationMainPath As String = "http://docs.car-organizer.example/"

    ' Tables
    Public TableVehicles As New DataTable("Vehicles")
    ''' <summary>
    ''' Write_COData always saves this global table. Read_COData fills whatever table the caller
    ''' passes by reference, so a read and a later save only match when the caller passes this
    ''' variable.
    ''' </summary>
    Public TableExpenses As New DataTable("Expenses")
    Public TableViewExpenses As New DataTable("ViewExpenses")
    ''' <summary>
    ''' Read_CarryOverExp replaces this with a new instance, so any reference taken before the read
    ''' still points at the old table.
    ''' </summary>
    Public TableCarryOverExpenses As New DataTable("CarryOverExp")
    Public TableCarryOverExpensesCurrent As New DataTable("CarryOverExpCurr")
    ''' <summary>
    ''' Read_Bemerkungen replaces this with a table named "Bemerkungen" that has two string columns.
    ''' </summary>
    Public TableNotes As New DataTable("Notes")
    ''' <summary>
    ''' Rebuilt by Read_DriverLog; its column names depend on MainOptions.Language and on the header
    ''' of the saved log.
    ''' </summary>
    Public TableDriverLog As New DataTable("DriverLog")
    Public TableChartsShow As New DataTable("ChartsShow")
    Public TableCategorySum As New DataTable("CategorySum")

    ' Currencies
    Public Currencies() As Waehr
    ' Categories
    Public Categories() As Categ
    ' Vehicle comparison data
    Public VehCompData() As VehicleComparisonData

    ' Default Column-widths
    Public DefaultWidthCateg As Single = 80
    ''' <summary>
    ''' Together with DefaultWidthCateg above, the widths from here down to
    ''' DefaultWidthPeopleVisited seed the matching ColWidth options when Read_Optionen falls back
    ''' to defaults.
    ''' </summary>
    Public DefaultWidthDate As Single = 75
    Public DefaultWidthRemarks As Single = 105
    Public DefaultWidthAmount As Single = 50
    Public DefaultWidthCurrency As Single = 55
    Public DefaultWidthStart As Single = 105
    Public DefaultWidthEnd As Single = 105
    Public DefaultWidthStartLocation As Single = 95
    Public DefaultwidthStartKm As Single = 60
    Public DefaultWidthDestination As Single = 80
    Public DefaultWidthEndKm As Single = 60
    Public DefaultWidthKmDriven As Single = 70
    Public DefaultWidthType As Single = 50
    Public DefaultWidthPurpose As Single = 130
    Public DefaultWidthPeopleVisited As Single = 130
    Public DefaultWidthColorCons As Single = 50
    Public DefaultWidthCategCons As Single = 110
    Public DefaultWidthColorComparison As Single = 50
    Public DefaultWidthCategComparison As Single = 110
    Public DefaultWidthOptVehID As Single = 30
    Public DefaultWidthOptVehName As Single = 80
    Public DefaultWidthOptVehMileage As Single = 110
    Public DefaultWidthOptVehMonServ As Single = 100
    Public DefaultWidthOptVehLastServ As Single = 130
    Public DefaultWidthOptVehServInterv As Single = 110

    ' Forms
    Public FormMain As frmMain
    Public FormDriverLog As frmDriverLog

#End Region

#Region "--- --- ---   Create home-page & required directories  --- --- ---"

    ''' <summary>
    ''' Makes sure the home folder and its Costs, DriverLog and Preferences subfolders exist.
    ''' Existing folders and their files are left untouched.
    ''' </summary>
    Public Sub Create_Ordner()

        ' A newly created home folder gets all three subfolders at once. Otherwise each subfolder
        ' is checked on its own, so a tree with one folder deleted is restored without touching
        ' the rest.
        If Not Directory.Exists(HomePfad) Then
            Directory.CreateDirectory(HomePfad)
            Directory.CreateDirectory(HomePfad & "Costs")
            Directory.CreateDirectory(HomePfad & "DriverLog")
            Directory.CreateDirectory(HomePfad & "Preferences")
        Else
            If Not Directory.Exists(HomePfad & "Costs") Then Directory.CreateDirectory(HomePfad & "Costs")
            If Not Directory.Exists(HomePfad & "DriverLog") Then Directory.CreateDirectory(HomePfad & "DriverLog")
            If Not Directory.Exists(HomePfad & "Preferences") Then Directory.CreateDirectory(HomePfad & "Preferences")
        End If

    End Sub

#End Region

#Region "---   Read options   ---"

    ''' <summary>
    ''' Fills MainOptions from Options.km, reading one string per field in exactly the order
    ''' Write_Optionen writes them, and converts each string implicitly to the field's type. If any
    ''' read fails, including the end-of-stream error on a new empty file, everything read so far is
    ''' discarded and the Catch assigns the full set of defaults.
    ''' </summary>
    Public Sub Read_Optionen()

        ' The arrays are sized before the Try because both the read loops and the default
        ' assignments in the Catch index entries 0 to 9 directly.
        ReDim MainOptions.Color_Column_Overview(9)
        ReDim MainOptions.Color_Column_Comparison(9)

        Dim List As FileStream
        Dim index As Integer = 0
        Dim PfadOptionen As String = HomePfad & "\Preferences\Options.km"

        ' With OpenOrCreate, a missing options file is created empty, so the first ReadString
        ' reaches the end of the stream and control passes to the defaults.
        List = New FileStream(PfadOptionen, FileMode.OpenOrCreate, FileAccess.Read)
        Dim FileReader As New BinaryReader(List)

        Try

            ' Numbers, dates and booleans were saved as CStr text, so they are converted back with
            ' the current culture's formats as each one is assigned.
            MainOptions.DefCurr.Name = FileReader.ReadString
            MainOptions.DefCurr.Faktor = FileReader.ReadString
            MainOptions.DefCurr.Datum = FileReader.ReadString
            ' A stored -1 means no default vehicle; Write_DriverLog does not save while DefVehID
            ' is -1.
            MainOptions.DefVehID = FileReader.ReadString
            MainOptions.Language = FileReader.ReadString
            MainOptions.FullVersion = FileReader.ReadString
            MainOptions.StartPosX = FileReader.ReadString
            MainOptions.StartPosY = FileReader.ReadString
            MainOptions.SaveNotes = FileReader.ReadString
            MainOptions.CarryOverFixCosts = FileReader.ReadString
            MainOptions.DefaultPath = FileReader.ReadString
            MainOptions.DefPeriod = FileReader.ReadString
            MainOptions.UnitMileage = FileReader.ReadString
            MainOptions.UnitFuelAmount = FileReader.ReadString
            MainOptions.UnitFuelConsumption = FileReader.ReadString

            MainOptions.DriverLogWarning = FileReader.ReadString
            MainOptions.DriverLogNoWarningCount = FileReader.ReadString
            MainOptions.DriverLogTimeFormat = FileReader.ReadString
            MainOptions.DriverLogType = FileReader.ReadString
            MainOptions.DriverLogSelectLastDigits = FileReader.ReadString
            MainOptions.DriverLogSelectedDigits = FileReader.ReadString

            MainOptions.ColWidthCateg = FileReader.ReadString
            MainOptions.ColWidthDate = FileReader.ReadString
            MainOptions.ColWidthRemarks = FileReader.ReadString
            MainOptions.ColWidthAmount = FileReader.ReadString
            MainOptions.ColWidthCurrency = FileReader.ReadString
            MainOptions.ColWidthStart = FileReader.ReadString
            MainOptions.ColWidthEnd = FileReader.ReadString
            MainOptions.ColWidthStartLocation = FileReader.ReadString
            MainOptions.ColwidthStartKm = FileReader.ReadString
            MainOptions.ColWidthDestination = FileReader.ReadString
            MainOptions.ColWidthEndKm = FileReader.ReadString
            MainOptions.ColWidthKmDriven = FileReader.ReadString
            MainOptions.ColWidthType = FileReader.ReadString
            MainOptions.ColWidthPurpose = FileReader.ReadString
            MainOptions.ColWidthPeopleVisited = FileReader.ReadString

            MainOptions.PrintStartDate = FileReader.ReadString
            MainOptions.PrintEndDate = FileReader.ReadString
            MainOptions.PrintStartTime = FileReader.ReadString
            MainOptions.PrintEndTime = FileReader.ReadString
            MainOptions.PrintStartLocation = FileReader.ReadString
            MainOptions.PrintStartKm = FileReader.ReadString
            MainOptions.PrintDestination = FileReader.ReadString
            MainOptions.PrintEndKm = FileReader.ReadString
            MainOptions.PrintKmDriven = FileReader.ReadString
            MainOptions.PrintType = FileReader.ReadString
            MainOptions.PrintPurpose = FileReader.ReadString
            MainOptions.PrintPeopleVisited = FileReader.ReadString

            ' ColorTranslator.FromHtml parses the text that ColorTranslator.ToHtml wrote: a known
            ' colour name or a "#RRGGBB" value.
            MainOptions.Color_Background_Fuel = ColorTranslator.FromHtml(FileReader.ReadString)
            MainOptions.Color_Column_FuelConsumption = ColorTranslator.FromHtml(FileReader.ReadString)
            MainOptions.Color_Line_FuelCost = ColorTranslator.FromHtml(FileReader.ReadString)
            MainOptions.Color_Column_Mileage = ColorTranslator.FromHtml(FileReader.ReadString)

            MainOptions.Check_ShowValues_Fuel = FileReader.ReadString
            MainOptions.Check_Chart_3D_Fuel = FileReader.ReadString
            MainOptions.Check_MinMaxHighlight = FileReader.ReadString
            MainOptions.Check_Gridline_Fuel = FileReader.ReadString

            MainOptions.Color_Background_Overview = ColorTranslator.FromHtml(FileReader.ReadString)
            ' Exactly ten strings are consumed here, and ten more in the comparison loop below. A
            ' file written with a different array length shifts every field after this point.
            For index = 0 To UBound(MainOptions.Color_Column_Overview) Step 1
                MainOptions.Color_Column_Overview(index) = ColorTranslator.FromHtml(FileReader.ReadString)
            Next
            MainOptions.Check_ShowValues_Overview = FileReader.ReadString
            MainOptions.Check_Column_Chart = FileReader.ReadString
            MainOptions.Check_Chart_3D = FileReader.ReadString

            MainOptions.Color_Background_Comparison = ColorTranslator.FromHtml(FileReader.ReadString)
            For index = 0 To UBound(MainOptions.Color_Column_Comparison) Step 1
                MainOptions.Color_Column_Comparison(index) = ColorTranslator.FromHtml(FileReader.ReadString)
            Next
            MainOptions.Check_ShowValues_Comparison = FileReader.ReadString
            MainOptions.Check_DivideCosts_Comparison = FileReader.ReadString
            MainOptions.Check_3D_Comparison = FileReader.ReadString
            MainOptions.Check_ShowMinMax_Comparison = FileReader.ReadString

            ' -----

            MainOptions.Check_PrintNormal = FileReader.ReadString
            MainOptions.Check_PrintTableOverView = FileReader.ReadString
            MainOptions.Check_PrintTable = FileReader.ReadString
            MainOptions.Check_PrintGraphFuelCons = FileReader.ReadString
            MainOptions.Check_PrintGraphOverview = FileReader.ReadString
            MainOptions.Check_PrintGraphMileage = FileReader.ReadString
            MainOptions.Check_PrintGraphComp = FileReader.ReadString

            ' -----

        Catch ex As Exception

            ' Every field is reassigned here, including those already read, so a file that ends
            ' partway gives pure defaults rather than a mix of saved and default values.
            MainOptions.DefCurr.Name = "EUR"
            MainOptions.DefCurr.Faktor = 1
            MainOptions.DefCurr.Datum = Today
            ' -1 marks that no default vehicle is chosen yet.
            MainOptions.DefVehID = -1
            MainOptions.Language = "English"
            MainOptions.FullVersion = False
            MainOptions.StartPosX = 150
            MainOptions.StartPosY = 150
            MainOptions.SaveNotes = True
            MainOptions.CarryOverFixCosts = True
            MainOptions.DefaultPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            MainOptions.DefPeriod = 0
            MainOptions.UnitMileage = 0
            MainOptions.UnitFuelAmount = 0
            MainOptions.UnitFuelConsumption = 0

            MainOptions.DriverLogWarning = True
            ' The warning count starts at the limit (5).
            MainOptions.DriverLogNoWarningCount = DriverLogNoWarningCountLimit
            MainOptions.DriverLogTimeFormat = 0
            MainOptions.DriverLogType = 0
            MainOptions.DriverLogSelectLastDigits = True
            MainOptions.DriverLogSelectedDigits = 2

            MainOptions.ColWidthCateg = DefaultWidthCateg
            MainOptions.ColWidthDate = DefaultWidthDate
            MainOptions.ColWidthRemarks = DefaultWidthRemarks
            MainOptions.ColWidthAmount = DefaultWidthAmount
            MainOptions.ColWidthCurrency = DefaultWidthCurrency
            MainOptions.ColWidthStart = DefaultWidthStart
            MainOptions.ColWidthEnd = DefaultWidthEnd
            MainOptions.ColWidthStartLocation = DefaultWidthStartLocation
            MainOptions.ColwidthStartKm = DefaultwidthStartKm
            MainOptions.ColWidthDestination = DefaultWidthDestination
            MainOptions.ColWidthEndKm = DefaultWidthEndKm
            MainOptions.ColWidthKmDriven = DefaultWidthKmDriven
            MainOptions.ColWidthType = DefaultWidthType
            MainOptions.ColWidthPurpose = DefaultWidthPurpose
            MainOptions.ColWidthPeopleVisited = DefaultWidthPeopleVisited

            MainOptions.PrintStartDate = True
            MainOptions.PrintEndDate = True
            MainOptions.PrintStartTime = True
            MainOptions.PrintEndTime = True
            MainOptions.PrintStartLocation = True
            MainOptions.PrintStartKm = True
            MainOptions.PrintDestination = True
            MainOptions.PrintEndKm = True
            MainOptions.PrintKmDriven = True
            MainOptions.PrintType = True
            MainOptions.PrintPurpose = True
            MainOptions.PrintPeopleVisited = True

            ' These four colours are the defaults for the fuel chart's background, consumption
            ' columns, cost line and mileage columns.
            MainOptions.Color_Background_Fuel = Color.White
            MainOptions.Color_Column_FuelConsumption = Color.DodgerBlue
            MainOptions.Color_Line_FuelCost = Color.Black
            MainOptions.Color_Column_Mileage = Color.Gray

            MainOptions.Check_ShowValues_Fuel = True
            MainOptions.Check_Chart_3D_Fuel = True
            MainOptions.Check_MinMaxHighlight = True
            MainOptions.Check_Gridline_Fuel = True

            MainOptions.Color_Background_Overview = Color.White
            ' The ten default column colours fill every slot of the array sized at the top of this
            ' routine.
            MainOptions.Color_Column_Overview(0) = Color.Red
            MainOptions.Color_Column_Overview(1) = Color.Blue
            MainOptions.Color_Column_Overview(2) = Color.Green
            MainOptions.Color_Column_Overview(3) = Color.Yellow
            MainOptions.Color_Column_Overview(4) = Color.Black
            MainOptions.Color_Column_Overview(5) = Color.Orange
            MainOptions.Color_Column_Overview(6) = Color.Violet
            MainOptions.Color_Column_Overview(7) = Color.Chocolate
            MainOptions.Color_Column_Overview(8) = Color.Cyan
            MainOptions.Color_Column_Overview(9) = Color.Gray

            MainOptions.Check_ShowValues_Overview = True
            MainOptions.Check_Column_Chart = False
            MainOptions.Check_Chart_3D = True

            MainOptions.Color_Background_Comparison = Color.White
            MainOptions.Color_Column_Comparison(0) = Color.Red
            MainOptions.Color_Column_Comparison(1) = Color.Blue
            MainOptions.Color_Column_Comparison(2) = Color.Green
            MainOptions.Color_Column_Comparison(3) = Color.Yellow
            MainOptions.Color_Column_Comparison(4) = Color.Black
            MainOptions.Color_Column_Comparison(5) = Color.Orange
            MainOptions.Color_Column_Comparison(6) = Color.Violet
            MainOptions.Color_Column_Comparison(7) = Color.Chocolate
            MainOptions.Color_Column_Comparison(8) = Color.Cyan
            MainOptions.Color_Column_Comparison(9) = Color.Gray

            MainOptions.Check_ShowValues_Comparison = True
            MainOptions.Check_DivideCosts_Comparison = True
            MainOptions.Check_3D_Comparison = True
            MainOptions.Check_ShowMinMax_Comparison = True

            ' -----

            MainOptions.Check_PrintNormal = False
            MainOptions.Check_PrintTableOverView = True
            MainOptions.Check_PrintTable = True
            MainOptions.Check_PrintGraphFuelCons = True
            MainOptions.Check_PrintGraphOverview = True
            MainOptions.Check_PrintGraphMileage = True
            MainOptions.Check_PrintGraphComp = True

        Finally
            ' The Finally block runs after both a good read and a fallback. Example: a stored X of
            ' -20, or a Y of 2000 on a screen 1080 pixels high, fails the bounds test and the
            ' position is reset to 150,150.
            If ApplicationType = "CD" Or ApplicationType = "ST" Then MainOptions.FullVersion = True
            If MainOptions.StartPosX < 0 Or MainOptions.StartPosY < 0 Or MainOptions.StartPosX > Screen.PrimaryScreen.Bounds.Size.Width Or MainOptions.StartPosY > Screen.PrimaryScreen.Bounds.Size.Height Then
                MainOptions.StartPosX = 150
                MainOptions.StartPosY = 150
            End If
            ' Closing the BinaryReader also closes the FileStream underneath it.
            FileReader.Close()

        End Try

    End Sub

#End Region

#Region "--- Write options ---"

    ''' <summary>
    ''' Overwrites Options.km with MainOptions, writing each value as one length-prefixed string in
    ''' the order Read_Optionen expects. FormMain must already be assigned, because the window
    ''' position is taken from its current Location and not from StartPosX/StartPosY.
    ''' </summary>
    Public Sub Write_Optionen()

        Dim List As FileStream
        Dim PfadOptionen As String = HomePfad & "\Preferences\Options.km"
        ' FileMode.Create empties an existing file at this point, so if a later write fails the
        ' previous settings are already gone.
        List = New FileStream(PfadOptionen, FileMode.Create, FileAccess.Write)
        Dim FileWriter As New BinaryWriter(List)

        Dim index As Integer = 0

        FileWriter.Write(MainOptions.DefCurr.Name)
        FileWriter.Write(CStr(MainOptions.DefCurr.Faktor))
        FileWriter.Write(CStr(MainOptions.DefCurr.Datum))
        FileWriter.Write(CStr(MainOptions.DefVehID))
        FileWriter.Write(MainOptions.Language)
        FileWriter.Write(CStr(MainOptions.FullVersion))
        ' Storing the live window position is what lets Read_Optionen reopen the window where it
        ' was left.
        FileWriter.Write(CStr(FormMain.Location.X))
        FileWriter.Write(CStr(FormMain.Location.Y))
        FileWriter.Write(CStr(MainOptions.SaveNotes))
        FileWriter.Write(CStr(MainOptions.CarryOverFixCosts))
        FileWriter.Write(MainOptions.DefaultPath)
        FileWriter.Write(CStr(MainOptions.DefPeriod))
        FileWriter.Write(CStr(MainOptions.UnitMileage))
        FileWriter.Write(CStr(MainOptions.UnitFuelAmount))
        FileWriter.Write(CStr(MainOptions.UnitFuelConsumption))

        FileWriter.Write(CStr(MainOptions.DriverLogWarning))
        FileWriter.Write(CStr(MainOptions.DriverLogNoWarningCount))
        FileWriter.Write(CStr(MainOptions.DriverLogTimeFormat))
        FileWriter.Write(CStr(MainOptions.DriverLogType))
        FileWriter.Write(CStr(MainOptions.DriverLogSelectLastDigits))
        FileWriter.Write(CStr(MainOptions.DriverLogSelectedDigits))

        FileWriter.Write(CStr(MainOptions.ColWidthCateg))
        FileWriter.Write(CStr(MainOptions.ColWidthDate))
        FileWriter.Write(CStr(MainOptions.ColWidthRemarks))
        FileWriter.Write(CStr(MainOptions.ColWidthAmount))
        FileWriter.Write(CStr(MainOptions.ColWidthCurrency))
        FileWriter.Write(CStr(MainOptions.ColWidthStart))
        FileWriter.Write(CStr(MainOptions.ColWidthEnd))
        FileWriter.Write(CStr(MainOptions.ColWidthStartLocation))
        FileWriter.Write(CStr(MainOptions.ColwidthStartKm))
        FileWriter.Write(CStr(MainOptions.ColWidthDestination))
        FileWriter.Write(CStr(MainOptions.ColWidthEndKm))
        FileWriter.Write(CStr(MainOptions.ColWidthKmDriven))
        FileWriter.Write(CStr(MainOptions.ColWidthType))
        FileWriter.Write(CStr(MainOptions.ColWidthPurpose))
        FileWriter.Write(CStr(MainOptions.ColWidthPeopleVisited))

        FileWriter.Write(CStr(MainOptions.PrintStartDate))
        FileWriter.Write(CStr(MainOptions.PrintEndDate))
        FileWriter.Write(CStr(MainOptions.PrintStartTime))
        FileWriter.Write(CStr(MainOptions.PrintEndTime))
        FileWriter.Write(CStr(MainOptions.PrintStartLocation))
        FileWriter.Write(CStr(MainOptions.PrintStartKm))
        FileWriter.Write(CStr(MainOptions.PrintDestination))
        FileWriter.Write(CStr(MainOptions.PrintEndKm))
        FileWriter.Write(CStr(MainOptions.PrintKmDriven))
        FileWriter.Write(CStr(MainOptions.PrintType))
        FileWriter.Write(CStr(MainOptions.PrintPurpose))
        FileWriter.Write(CStr(MainOptions.PrintPeopleVisited))

        ' ColorTranslator.ToHtml gives a name for known colours and "#RRGGBB" otherwise; both
        ' forms are accepted by FromHtml on reading.
        FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Background_Fuel))
        FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Column_FuelConsumption))
        FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Line_FuelCost))
        FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Column_Mileage))

        FileWriter.Write(CStr(MainOptions.Check_ShowValues_Fuel))
        FileWriter.Write(CStr(MainOptions.Check_Chart_3D_Fuel))
        FileWriter.Write(CStr(MainOptions.Check_MinMaxHighlight))
        FileWriter.Write(CStr(MainOptions.Check_Gridline_Fuel))

        FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Background_Overview))
        ' All array entries are written. Because Read_Optionen reads back exactly ten, the array
        ' must keep its ten-entry size for the rest of the file to line up.
        For index = 0 To UBound(MainOptions.Color_Column_Overview) Step 1
            FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Column_Overview(index)))
        Next
        FileWriter.Write(CStr(MainOptions.Check_ShowValues_Overview))
        FileWriter.Write(CStr(MainOptions.Check_Column_Chart))
        FileWriter.Write(CStr(MainOptions.Check_Chart_3D))

        FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Background_Comparison))
        For index = 0 To UBound(MainOptions.Color_Column_Comparison) Step 1
            FileWriter.Write(ColorTranslator.ToHtml(MainOptions.Color_Column_Comparison(index)))
        Next
        FileWriter.Write(CStr(MainOptions.Check_ShowValues_Comparison))
        FileWriter.Write(CStr(MainOptions.Check_DivideCosts_Comparison))
        FileWriter.Write(CStr(MainOptions.Check_3D_Comparison))
        FileWriter.Write(CStr(MainOptions.Check_ShowMinMax_Comparison))

        ' -----

        FileWriter.Write(CStr(MainOptions.Check_PrintNormal))
        FileWriter.Write(CStr(MainOptions.Check_PrintTableOverView))
        FileWriter.Write(CStr(MainOptions.Check_PrintTable))
        FileWriter.Write(CStr(MainOptions.Check_PrintGraphFuelCons))
        FileWriter.Write(CStr(MainOptions.Check_PrintGraphOverview))
        FileWriter.Write(CStr(MainOptions.Check_PrintGraphMileage))
        FileWriter.Write(CStr(MainOptions.Check_PrintGraphComp))

        ' -----

        FileWriter.Close()

    End Sub

#End Region

#Region "---   Read categories   ---"

    ''' <summary>
    ''' Rebuilds Categories from Categories.km. Each record is two strings: the category name, then
    ''' all of its remarks joined by ';'. The array grows by one entry per record through ReDim
    ''' Preserve and is not cleared first, so an empty file leaves Categories as it was, while a
    ''' file with records leaves exactly one entry per record.
    ''' </summary>
    Public Sub Read_Categories()

        Dim PfadKategorien As String = HomePfad & "\Preferences\Categories.km"
        Dim List As FileStream
        Dim FileReader As BinaryReader
        Dim x As Integer
        Dim y As Integer
        Dim TempText As String = ""
        Dim Zwischenspeicher() As String = Nothing
        Dim ErrorCategReading As Boolean = False
        ' With OpenOrCreate, a missing file is created empty, so PeekChar returns -1 at once and
        ' the loop does not run.
        List = New FileStream(PfadKategorien, FileMode.OpenOrCreate, FileAccess.Read)
        FileReader = New BinaryReader(List)

        Try
            x = 0
            ' PeekChar returns -1 only at the end of the stream. A file that ends after a name but
            ' before its remark string raises an end-of-stream error, which is shown to the user
            ' in the Catch.
            Do Until FileReader.PeekChar = -1
                ReDim Preserve Categories(x)
                Categories(x).Name = FileReader.ReadString
                TempText = FileReader.ReadString
                If TempText <> "" Then
                    ' Example: "Oil;Tyres" gives Remarks(0) = "Oil" and Remarks(1) = "Tyres". A
                    ' remark that itself contained ';' is read back as two remarks.
                    Zwischenspeicher = Split(TempText, ";")
                    If Not IsNothing(Zwischenspeicher) Then
                        For y = 0 To UBound(Zwischenspeicher) Step 1
                            ' Growing the array one element at a time leaves exactly UBound+1
                            ' remarks, even when this index held a longer list from an earlier
                            ' load.
                            ReDim Preserve Categories(x).Remarks(y)
                            Categories(x).Remarks(y) = Zwischenspeicher(y)
                        Next
                    End If
                Else
                    ' An empty remark string becomes Nothing, and Write_Categories turns Nothing
                    ' back into an empty string, so the pair round-trips unchanged.
                    Categories(x).Remarks = Nothing
                End If
                x = x + 1
            Loop

        Catch ex As Exception

            MsgBox(ex.Message, Title:=MsgTitle)

        Finally
            ' Check_Categ_Fuel sits in the Finally block, so it runs after a complete read and
            ' after a failed one alike.
            Check_Categ_Fuel()

            FileReader.Close()
        End Try

    End Sub

#End Region

#Region "---   Write categories   ---"

    ''' <summary>
    ''' Overwrites Categories.km with one name string and one ';'-joined remark string per category,
    ''' the layout Read_Categories expects.
    ''' </summary>
    Public Sub Write_Categories()

        Dim x As Integer
        Dim y As Integer
        Dim PfadKategorien As String = HomePfad & "\Preferences\Categories.km"
        Dim tempText As String = ""
        Dim List As FileStream = New FileStream(PfadKategorien, FileMode.Create, FileAccess.Write)
        Dim FileWriter As BinaryWriter = New BinaryWriter(List)

        ' When Categories is Nothing the file stays empty after the truncation by FileMode.Create,
        ' and Read_Categories then reads no records.
        If Not IsNothing(Categories) Then
            For x = 0 To UBound(Categories) Step 1
                FileWriter.Write(Categories(x).Name)
                tempText = ""
                If Not IsNothing(Categories(x).Remarks) Then
                    For y = 0 To UBound(Categories(x).Remarks) Step 1
                        ' Example: Remarks {"A","B","C"} becomes "A;B;C"; a category with no
                        ' remarks gets "", which reads back as Nothing.
                        If y > 0 Then
                            tempText = tempText & ";" & Categories(x).Remarks(y)
                        Else
                            tempText = Categories(x).Remarks(y)
                        End If
                    Next
                End If
                FileWriter.Write(tempText)
            Next
        End If

        FileWriter.Close()

    End Sub

#End Region

#Region "---   Read vehicles   ---"

    ''' <summary>
    ''' Recreates TableVehicles with seven columns. It fills the table from VehicleList.csv or, when
    ''' that file does not exist, from the line-based Fahrzeuge.km. Write_FzgListe always writes the
    ''' CSV, so after one save the CSV branch is taken.
    ''' </summary>
    Public Sub Read_FzgListe()

        Dim flag_Fzg As Integer = 0
        Dim PfadFzg As String = HomePfad & "\Preferences\VehicleList.csv"
        Dim TempText As String = ""
        Dim NewVehicle As DataRow = Nothing
        ' A new instance replaces the table, so references to the previous TableVehicles no longer
        ' see its rows.
        TableVehicles = New DataTable("Vehicles")
        TableVehicles.Columns.Add("ID")
        TableVehicles.Columns.Add("Name")
        TableVehicles.Columns.Add("Mileage")
        TableVehicles.Columns.Add("MonServ")
        TableVehicles.Columns.Add("MilLastServ")
        TableVehicles.Columns.Add("ServInterv")
        TableVehicles.Columns.Add("ShowInComparison")

        ' The columns are added as strings and then typed by index, so these indexes must follow
        ' the Add order above. ID, Mileage, MilLastServ and ServInterv become Integer, MonServ and
        ' ShowInComparison become Boolean, and Name stays String.
        TableVehicles.Columns.Item(0).DataType = GetType(Integer)
        TableVehicles.Columns.Item(2).DataType = GetType(Integer)
        TableVehicles.Columns.Item(3).DataType = GetType(Boolean)
        TableVehicles.Columns.Item(4).DataType = GetType(Integer)
        TableVehicles.Columns.Item(5).DataType = GetType(Integer)
        TableVehicles.Columns.Item(6).DataType = GetType(Boolean)

        If File.Exists(PfadFzg) Then
            ' Read_CSV_DEF loads rows only if the file's header has exactly seven fields.
            Read_CSV_DEF(TableVehicles, PfadFzg)
        Else
            If File.Exists(HomePfad & "\Preferences\Fahrzeuge.km") Then
                Dim List As FileStream
                Dim sr As StreamReader = Nothing
                Try
                    List = New FileStream(HomePfad & "\Preferences\Fahrzeuge.km", FileMode.Open, FileAccess.Read)
                    sr = New StreamReader(List)
                    flag_Fzg = 0
                    ' Each record spans five lines: name, a line that is read and discarded,
                    ' mileage, another discarded line, then the ID. A "#" line in place of a name
                    ' ends the list.
                    Do

                        TempText = sr.ReadLine

                        If TempText = "#" Then Exit Do
                        NewVehicle = TableVehicles.NewRow
                        NewVehicle(1) = TempText
                        TempText = sr.ReadLine
                        NewVehicle(2) = CInt(sr.ReadLine)
                        ' This format has no values for the last four columns, so they get fixed
                        ' values: MonServ False, MilLastServ and ServInterv 0, and
                        ' ShowInComparison True.
                        NewVehicle(3) = False
                        NewVehicle(4) = 0
                        NewVehicle(5) = 0
                        NewVehicle(6) = True
                        TempText = sr.ReadLine
                        NewVehicle(0) = CInt(sr.ReadLine)

                        TableVehicles.Rows.Add(NewVehicle)

                        flag_Fzg = flag_Fzg + 1

                    Loop

                    sr.Close()


                Catch ex As Exception

                    ' On any read or conversion error the default vehicle is cleared to -1, and
                    ' rows added before the failure stay in the table.
                    MainOptions.DefVehID = -1
                    If Not IsNothing(sr) Then sr.Close()

                End Try

            End If

        End If

    End Sub

#End Region

#Region "---   Write vehicles   ---"

    ''' <summary>
    ''' Saves TableVehicles as VehicleList.csv through Write_CSV. A table with no columns is not
    ''' written, which leaves any existing file unchanged.
    ''' </summary>
    Public Sub Write_FzgListe()

        Dim PfadFzg As String = HomePfad & "\Preferences\VehicleList.csv"

        If Not IsNothing(TableVehicles) Then
            If TableVehicles.Columns.Count > 0 Then
                Write_CSV(TableVehicles, PfadFzg)
            End If
        End If

    End Sub

#End Region

#Region "---   Read currency (current)  ---"

    ''' <summary>
    ''' Rebuilds Currencies with a fixed base entry at index 0 (EUR, factor 1, dated today). It then
    ''' appends one entry per name/factor/date string triple in Waehrungen.km, starting at index 1.
    ''' </summary>
    Public Sub Read_Currencies()

        Dim x As Integer
        Dim PfadWaehrungen As String = HomePfad & "\Preferences\Waehrungen.km"
        Dim List As FileStream
        Dim FileReade As BinaryReader
        ' With OpenOrCreate, a missing file is created empty, so only the base entry remains.
        List = New FileStream(PfadWaehrungen, FileMode.OpenOrCreate, FileAccess.Read)
        FileReade = New BinaryReader(List)
        ReDim Currencies(0)
        Currencies(0).Name = "EUR"
        Currencies(0).Faktor = 1
        Currencies(0).Datum = Today

        Try
            x = 1
            ' The array grows by one entry before each triple is read, so Currencies(x) exists
            ' even if reading stops partway through that triple.
            Do Until FileReade.PeekChar() = (-1)
                ReDim Preserve Currencies(x)
                Currencies(x).Name = FileReade.ReadString
                Currencies(x).Faktor = FileReade.ReadString
                Currencies(x).Datum = FileReade.ReadString
                x = x + 1
            Loop
        Catch ex As EndOfStreamException
            ' Exit Sub inside a Catch still runs the Finally block, so the reader is closed on
            ' this path too.
            Exit Sub
        Finally

            FileReade.Close()
        End Try

    End Sub

#End Region

#Region "---   Write currency (current)   ---"

    ''' <summary>
    ''' Writes every currency from index 1 onward; the base entry at index 0 is never saved because
    ''' Read_Currencies always recreates it. Currencies must already be allocated, normally by
    ''' Read_Currencies, since UBound of Nothing raises an error.
    ''' </summary>
    Public Sub Write_Currencies()

        Dim x As Integer
        Dim PfadWaehrungen As String = HomePfad & "\Preferences\Waehrungen.km"
        Dim List As FileStream
        Dim Filew As BinaryWriter
        List = New FileStream(PfadWaehrungen, FileMode.Create, FileAccess.Write)
        Filew = New BinaryWriter(List)

        ' When only the base entry exists, the file is left empty after truncation.
        If UBound(Currencies) > 0 Then
            For x = 1 To UBound(Currencies) Step 1
                Filew.Write(Currencies(x).Name)
                Filew.Write(CStr(Currencies(x).Faktor))
                ' Only the date part is stored, so a rate updated during the day is saved as that
                ' day with no time.
                Filew.Write(CStr(Currencies(x).Datum.Date))
            Next
        End If

        Filew.Close()

    End Sub

#End Region

#Region "---   Read Expenses   ---"

    ''' <summary>
    ''' Builds a new ten-column expenses table and loads the vehicle's cost file into it. Because
    ''' the parameter is ByRef, the caller's variable is replaced with the new table. Example: VehID
    ''' 3 reads HomePfad &amp; "Costs\3_exp.csv". A missing file leaves the table empty with no
    ''' message, because Read_CSV_DEF ignores errors when opening the file.
    ''' </summary>
    Public Sub Read_COData(ByRef TableExp As DataTable, ByVal VehID As Integer)

        Dim PfadFahrzeugbezogene As String
        PfadFahrzeugbezogene = HomePfad & "Costs\" & VehID & "_exp.csv"

        TableExp = New DataTable("Expenses")
        TableExp.Columns.Add("Category")
        TableExp.Columns.Add("Date")
        TableExp.Columns.Add("Mileage")
        TableExp.Columns.Add("Mileage_Unit")
        TableExp.Columns.Add("FuelAmount")
        TableExp.Columns.Add("FuelAmount_Unit")
        TableExp.Columns.Add("Full")
        TableExp.Columns.Add("Notes")
        TableExp.Columns.Add("Amount")
        TableExp.Columns.Add("Currency")
        ' Date becomes Date, Mileage Integer, FuelAmount and Amount Single, and Full Boolean; the
        ' category, unit, notes and currency columns stay strings. Each CSV cell is converted to
        ' these types as it is assigned.
        TableExp.Columns.Item(1).DataType = GetType(Date)
        TableExp.Columns.Item(2).DataType = GetType(Integer)
        TableExp.Columns.Item(4).DataType = GetType(Single)
        TableExp.Columns.Item(6).DataType = GetType(Boolean)
        TableExp.Columns.Item(8).DataType = GetType(Single)

        Read_CSV_DEF(TableExp, PfadFahrzeugbezogene)

    End Sub

#End Region

#Region "---   Write Expenses   ---"

    ''' <summary>
    ''' Saves the global TableExpenses, not a table passed in, under the file name for the given
    ''' vehicle. VehID -1 stands for no vehicle, and then nothing is written.
    ''' </summary>
    Public Sub Write_COData(ByVal VehID As Integer)

        Dim path As String = HomePfad & "Costs\" & VehID & "_exp.csv"
        ' And evaluates both operands, but the VehID test does not touch the table, so a Nothing
        ' table only makes the condition False.
        If Not IsNothing(TableExpenses) And VehID <> -1 Then
            If TableExpenses.Columns.Count > 0 Then
                Write_CSV(TableExpenses, path)
            End If
        End If

    End Sub

#End Region

#Region "---   Read expenses that are carried over    ---"

    ''' <summary>
    ''' Replaces TableCarryOverExpenses with a new six-column table and loads the vehicle's
    ''' carry-over file. Date is typed Date and Amount Single, while Interval and the other columns
    ''' stay strings. A missing file leaves the table empty.
    ''' </summary>
    Public Sub Read_CarryOverExp(ByVal VehID As Integer)

        Dim pfad_exp As String = HomePfad & "Costs\" & VehID & "_carry_over_exp.csv"

        TableCarryOverExpenses = New DataTable("CarryOverExp")
        TableCarryOverExpenses.Columns.Add("Category")
        TableCarryOverExpenses.Columns.Add("Date")
        TableCarryOverExpenses.Columns.Add("Notes")
        TableCarryOverExpenses.Columns.Add("Amount")
        TableCarryOverExpenses.Columns.Add("Currency")
        TableCarryOverExpenses.Columns.Add("Interval")
        TableCarryOverExpenses.Columns.Item(1).DataType = GetType(Date)
        TableCarryOverExpenses.Columns.Item(3).DataType = GetType(Single)

        Read_CSV_DEF(TableCarryOverExpenses, pfad_exp)

    End Sub

#End Region

#Region "---   Write expenses that are carried over    ---"

    ''' <summary>
    ''' Same pattern as Write_COData: the global carry-over table is saved for the given vehicle
    ''' unless the ID is -1 or the table has no columns.
    ''' </summary>
    Public Sub Write_CarryOverExp(ByVal VehID As Integer)

        Dim path As String = HomePfad & "Costs\" & VehID & "_carry_over_exp.csv"
        If Not IsNothing(TableCarryOverExpenses) And VehID <> -1 Then
            If TableCarryOverExpenses.Columns.Count > 0 Then
                Write_CSV(TableCarryOverExpenses, path)
            End If
        End If

    End Sub


#End Region

#Region "---   Read table 'notes'    ---"

    ''' <summary>
    ''' Replaces TableNotes with an empty two-column table named "Bemerkungen" and lets Read_XML
    ''' fill it. The columns are defined first so that DataTable.ReadXml has a schema to map the
    ''' stored elements onto. A missing file is reported in a message box by Read_XML.
    ''' </summary>
    Public Sub Read_Bemerkungen()

        Dim PfadBemerkungen As String = HomePfad & "\Preferences\Bemerkungen.xml"

        TableNotes = New DataTable("Bemerkungen")
        TableNotes.Columns.Add("Feldname", GetType(String))
        TableNotes.Columns.Add("Stichwoerter", GetType(String))

        Read_XML(TableNotes, PfadBemerkungen)

    End Sub

#End Region

#Region "---   Write table 'notes'   ---"

    ''' <summary>
    ''' Saves TableNotes as it currently is. The table's name and column names in the file are the
    ''' ones Read_Bemerkungen gave it, so that routine must have run first for a later read to map
    ''' the data back.
    ''' </summary>
    Public Sub Write_Bemerkungen()

        Dim PfadBemerkungen As String = HomePfad & "\Preferences\Bemerkungen.xml"

        Write_XML(TableNotes, PfadBemerkungen)

    End Sub

#End Region

#Region "---   Read table 'DriverLog'     ---"

    ''' <summary>
    ''' Recreates TableDriverLog with ten columns and loads the vehicle's log into it. Eight columns
    ''' are fixed; the last two take their names from the saved file's header. The rows are then
    ''' read by Read_CSV_DEF.
    ''' </summary>
    Public Sub Read_DriverLog(ByVal VehID As Integer)

        Dim PfadFahrerLog As String = HomePfad & "DriverLog\" & VehID & "_driver_log.csv"
        Dim TempText As String = ""
        Dim Zwischenspeicher() As String = Nothing
        TableDriverLog = New DataTable("DriverLog")

        ' "Deutsch" and "English" each get their own headers; any other language, including
        ' "Espanol", gets the German names.
        Select Case MainOptions.Language

            Case "Deutsch"

                TableDriverLog.Columns.Add("Start")
                TableDriverLog.Columns.Add("Ende")
                TableDriverLog.Columns.Add("Ausgangsort")
                ' The three mileage headers start with the text that Translate_Unit_Idx_To_Name
                ' returns for the selected mileage unit, followed by a fixed suffix.
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-Start")
                TableDriverLog.Columns.Add("Zielort")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-Ende")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-gefahren")
                TableDriverLog.Columns.Add("Art")

            Case "English"

                TableDriverLog.Columns.Add("Start")
                TableDriverLog.Columns.Add("End")
                TableDriverLog.Columns.Add("Start location")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-Start")
                TableDriverLog.Columns.Add("Destination")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-End")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-Driven")
                TableDriverLog.Columns.Add("Type")

            Case Else

                TableDriverLog.Columns.Add("Start")
                TableDriverLog.Columns.Add("Ende")
                TableDriverLog.Columns.Add("Ausgangsort")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-Start")
                TableDriverLog.Columns.Add("Zielort")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-Ende")
                TableDriverLog.Columns.Add(Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "-gefahren")
                TableDriverLog.Columns.Add("Art")

        End Select

        Dim sr As StreamReader = Nothing
        Try

            ' The file is opened here only to read its header line. Read_CSV_DEF opens it again
            ' afterwards to read the data rows.
            Dim List As New FileStream(PfadFahrerLog, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(List)

            TempText = sr.ReadLine  ' First line
            Zwischenspeicher = Split(TempText, ";")

            ' If field 8 holds the standard name in either language, the column gets the current
            ' language's name, so a log saved with German headers shows English ones when English
            ' is selected. Any other text is a caption chosen by the user and is kept as it
            ' stands.
            If Zwischenspeicher(8) = "Reisezweck" Or Zwischenspeicher(8) = "Purpose" Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        TableDriverLog.Columns.Add("Reisezweck")

                    Case "English"
                        TableDriverLog.Columns.Add("Purpose")

                    Case Else
                        TableDriverLog.Columns.Add("Reisezweck")

                End Select
            Else
                TableDriverLog.Columns.Add(Zwischenspeicher(8))
            End If

            ' Example: a header ending ";Purpose;Client" with Language "Deutsch" gives the columns
            ' "Reisezweck" and "Client".
            If Zwischenspeicher(9) = "Besuchte Personen" Or Zwischenspeicher(9) = "People visited" Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        TableDriverLog.Columns.Add("Besuchte Personen")

                    Case "English"
                        TableDriverLog.Columns.Add("People visited")

                    Case Else
                        TableDriverLog.Columns.Add("Besuchte Personen")

                End Select
            Else
                TableDriverLog.Columns.Add(Zwischenspeicher(9))
            End If

            sr.Close()

        Catch ex As Exception

            ' Reached when the log file does not exist or its header has fewer than ten fields;
            ' the two columns then get the default names for the current language.
            Select Case MainOptions.Language
                Case "Deutsch"
                    TableDriverLog.Columns.Add("Reisezweck")
                    TableDriverLog.Columns.Add("Besuchte Personen")

                Case "English"
                    TableDriverLog.Columns.Add("Purpose")
                    TableDriverLog.Columns.Add("People visited")

                Case Else
                    TableDriverLog.Columns.Add("Reisezweck")
                    TableDriverLog.Columns.Add("Besuchte Personen")

            End Select

        Finally
            If Not IsNothing(sr) Then sr.Close()
        End Try

        ' Read_CSV_DEF loads rows only when the header has exactly ten fields. A missing file is
        ' ignored there, which leaves the table with its columns but no rows.
        Read_CSV_DEF(TableDriverLog, PfadFahrerLog)

    End Sub

#End Region

#Region "---   Write table 'DriverLog'   ---"

    ''' <summary>
    ''' Saves TableDriverLog under the given vehicle's file name. The save is skipped while
    ''' MainOptions.DefVehID is -1, whatever VehID is passed.
    ''' </summary>
    Public Sub Write_DriverLog(ByVal VehID As Integer)

        Dim PfadFahrerLog As String = HomePfad & "DriverLog\" & VehID & "_driver_log.csv"

        If Not IsNothing(TableDriverLog) And MainOptions.DefVehID <> -1 Then
            If TableDriverLog.Columns.Count > 0 Then
                Write_CSV(TableDriverLog, PfadFahrerLog)
            End If
        End If

    End Sub

#End Region

#Region "---   Load definable CSV-File into a Datatable  ---"

    ''' <summary>
    ''' Appends rows from a ';'-separated file to a table whose columns already exist, the
    ''' counterpart of Write_CSV. The header line is used only for its field count; the column names
    ''' in the file are not compared with the table's.
    ''' </summary>
    Public Sub Read_CSV_DEF(ByRef ImportTable As DataTable, ByVal Path As String)

        ' The outer Try has an empty handler, so a failure to open the file, such as a missing
        ' file, returns silently and leaves the table unchanged.
        Try
            Dim spcount As Integer = 0
            Dim TempText As String = ""
            Dim Zwischenspeicher() As String = Nothing
            Dim i As Integer = 0
            Dim ZeileDatatable As DataRow = Nothing

            Dim stream As New FileStream(Path, FileMode.Open, FileAccess.Read)
            Dim sr As New StreamReader(stream)

            Try

                TempText = sr.ReadLine
                Zwischenspeicher = Split(TempText, ";")

                ' Example: a table with 10 columns needs a header of 10 fields, where UBound is 9.
                ' Any other count shows a format message and loads nothing.
                If UBound(Zwischenspeicher) = ImportTable.Columns.Count - 1 Then
                    Do

                        TempText = sr.ReadLine()
                        ' ReadLine returns Nothing at the end of the file, and in Visual Basic
                        ' that compares equal to "". So both the end of the file and the first
                        ' blank line stop the import, and rows after a blank line are not read.
                        If TempText = "" Then Exit Do
                        Zwischenspeicher = Nothing
                        Zwischenspeicher = Split(TempText, ";")
                        If UBound(Zwischenspeicher) >= 0 Then
                            ZeileDatatable = ImportTable.NewRow()

                            For i = 0 To UBound(Zwischenspeicher) Step 1
                                ' The "<br>" markers that Write_CSV puts in place of line breaks
                                ' are turned back into line breaks.
                                If Zwischenspeicher(i) <> "" Then Zwischenspeicher(i) = Replace(Zwischenspeicher(i), "<br>", vbNewLine)
                                ' Cells are assigned as strings and the DataRow converts them to
                                ' each column's DataType. A value that cannot be converted, or a
                                ' line with more fields than columns, raises an error that ends
                                ' the import but keeps the rows already added. A line with fewer
                                ' fields leaves its remaining cells DBNull.
                                ZeileDatatable(i) = Zwischenspeicher(i)
                            Next

                            ImportTable.Rows.Add(ZeileDatatable)

                        End If

                    Loop Until TempText = ""

                Else

                    ' The format message is shown in the current language; any unlisted language
                    ' gets the German text.
                    Select Case MainOptions.Language

                        Case "Deutsch"
                            MsgBox("Datei enstpricht nicht dem definiertem Tabellenformat! Einlesen nicht möglich.", Title:=MsgTitle)

                        Case "English"
                            MsgBox("File does not correspond to the defined table-format! Read-in not possible.", Title:=MsgTitle)

                        Case "Espanol"
                            MsgBox("El archivo no corresponde con el formato de la tabla definida!", Title:=MsgTitle)

                        Case Else
                            MsgBox("Datei enstpricht nicht dem definiertem Tabellenformat! Einlesen nicht möglich.", Title:=MsgTitle)

                    End Select

                End If

                sr.Close()

            Catch ex As Exception

                ' Errors while reading rows, such as conversion failures, are shown as the
                ' exception's text, and the reader is closed.
                MsgBox(ex.Message)
                sr.Close()

            End Try

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "---   Write CSV-Files from a datatable    ---"

    ''' <summary>
    ''' Overwrites Path with UTF-8 text. The first line holds the column captions joined by ';',
    ''' then each row follows as one line. DBNull cells become empty, and line breaks inside a value
    ''' become "&lt;br&gt;" so every row stays on one line. Values are turned into text with CStr. A
    ''' ';' inside a value is written unchanged and becomes an extra field when Read_CSV_DEF splits
    ''' the line.
    ''' </summary>
    Public Sub Write_CSV(ByVal ExportTable As DataTable, ByVal Path As String)

        Dim sline As String = ""
        ' The file is created or emptied before any check, so passing a Nothing table leaves an
        ' empty file.
        Dim List As New FileStream(Path, FileMode.Create, FileAccess.Write)
        Dim sw As New StreamWriter(List, Encoding.UTF8)

        Try
            If Not IsNothing(ExportTable) Then

                If ExportTable.Columns.Count > 0 Then

                    ' Write columns
                    If ExportTable.Columns.Count > 1 Then

                        ' Every caption except the last is followed by ';'. Example: columns A, B
                        ' and C give "A;B;C".
                        For i = 0 To ExportTable.Columns.Count - 2 Step 1
                            sline = sline & ExportTable.Columns.Item(i).Caption & ";"
                        Next

                        sline = sline & ExportTable.Columns.Item(ExportTable.Columns.Count - 1).Caption

                    Else
                        sline = ExportTable.Columns.Item(0).Caption
                    End If

                End If

                ' The header line is always written; a table with no columns produces an empty
                ' first line.
                sw.WriteLine(sline)

                ' Write rows
                If ExportTable.Rows.Count > 0 Then

                    For i = 0 To ExportTable.Rows.Count - 1 Step 1

                        sline = ""

                        ' Write cells of each row
                        If ExportTable.Columns.Count > 1 Then

                            ' All cells but the last are followed by ';'. The last cell is added
                            ' after this block, so a one-column table gets no separator at all.
                            For ii = 0 To (ExportTable.Columns.Count - 2) Step 1

                                sline = sline & Replace(If(IsDBNull(ExportTable.Rows(i).Item(ii)), "", CStr(ExportTable.Rows(i).Item(ii))), vbNewLine, "<br>") & ";"

                            Next

                        End If

                        ' Example: a last cell holding "a" and "b" on two lines is written as
                        ' "a<br>b".
                        sline = sline & Replace(If(IsDBNull(ExportTable.Rows(i).Item(ExportTable.Columns.Count - 1)), "", CStr(ExportTable.Rows(i).Item(ExportTable.Columns.Count - 1))), vbNewLine, "<br>")
                        sw.WriteLine(sline)

                    Next

                End If

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, MsgTitle)

        Finally

            ' Closing the writer in Finally flushes the buffered text and closes the stream, also
            ' after an error.
            sw.Close()

        End Try

    End Sub

#End Region

#Region "---   Read XML-File into a Datatable   ---"

    ''' <summary>
    ''' Loads rows into an existing table through DataTable.ReadXml. The table is a reference type,
    ''' so rows added here are visible to the caller even though the parameter is ByVal. DTD
    ''' processing is prohibited and no resolver is set, so a file containing a DTD raises an error.
    ''' That error, and any other such as a missing file, is only shown in a message box.
    ''' </summary>
    Public Sub Read_XML(ByVal ImportTable As DataTable, ByVal Path As String)

        Try

            Dim settings As New XmlReaderSettings()
            settings.DtdProcessing = DtdProcessing.Prohibit
            settings.XmlResolver = Nothing
            Using reader As XmlReader = XmlReader.Create(Path, settings)
                ImportTable.ReadXml(reader)
            End Using

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

#End Region

#Region "---   Write datatable into XML-File ---"

    ''' <summary>
    ''' DataTable.WriteXml(path) overwrites the file with the table's rows and no inline schema.
    ''' Errors are only shown in a message box.
    ''' </summary>
    Public Sub Write_XML(ByVal ExportTable As DataTable, ByVal Path As String)

        Try

            ExportTable.WriteXml(Path)

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

#End Region

#Region "---   Import CSV-File into a DataTable   ---"

    ''' <summary>
    ''' Builds a brand-new table whose untyped columns come from the header fields, then fills it
    ''' from the following lines. Unlike Read_CSV_DEF, it does not turn "&lt;br&gt;" back into line
    ''' breaks. The caller's variable is set to Nothing when there are no data rows or on any error,
    ''' so callers must test for Nothing before using it.
    ''' </summary>
    Public Sub Import_CSV(ByRef ImportTable As DataTable, ByVal Path As String)

        Dim spcount As Integer = 0
        Dim TempText As String = ""
        Dim Zwischenspeicher() As String = Nothing
        Dim i As Integer = 0
        Dim ZeileDatatable As DataRow = Nothing

        Dim sr As StreamReader = Nothing

        Try

            Dim stream As New FileStream(Path, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(stream)

            TempText = sr.ReadLine
            Zwischenspeicher = Split(TempText, ";")

            If UBound(Zwischenspeicher) >= 0 Then

                spcount = UBound(Zwischenspeicher) + 1
                ' Any table the caller passed in is replaced, not appended to.
                ImportTable = New DataTable

                For i = 0 To spcount - 1 Step 1
                    ' A header that repeats a column name makes Columns.Add raise an error, and
                    ' the whole import then returns Nothing.
                    ImportTable.Columns.Add(Zwischenspeicher(i))
                Next

                Do

                    TempText = sr.ReadLine

                    ' The end of the file and the first blank line both end the data, as in
                    ' Read_CSV_DEF.
                    If TempText = "" Then Exit Do
                    Zwischenspeicher = Nothing
                    Zwischenspeicher = Split(TempText, ";")

                    If UBound(Zwischenspeicher) >= 0 Then
                        ZeileDatatable = ImportTable.NewRow()

                        ' Only the first spcount fields of each line are used, and extra fields
                        ' are ignored. Example: with header "A;B;C", the line "1;2" raises an
                        ' index error and the import returns Nothing.
                        For i = 0 To spcount - 1 Step 1

                            ZeileDatatable(i) = Zwischenspeicher(i).ToString

                        Next

                        ImportTable.Rows.Add(ZeileDatatable)

                    End If

                Loop

                ' A file with a header but no data rows is treated as no import.
                If ImportTable.Rows.Count = 0 Then
                    ImportTable = Nothing
                    ' Exit Sub inside the Try still runs Finally, which closes the reader.
                    Exit Sub
                End If

            Else
                ImportTable = Nothing
                Exit Sub
            End If

            sr.Close()

        Catch ex As Exception

            ' On any error the rows already built are dropped with the table, and the message is
            ' shown.
            ImportTable = Nothing
            MessageBox.Show(ex.Message)

        Finally
            If Not IsNothing(sr) Then sr.Close()

        End Try

    End Sub

#End Region

End Module
