''' <summary>
''' Dialog that appends expense rows or whole vehicles to the program's shared tables. On OK, the
''' CSV option reads a chosen file into a typed staging table through Read_CSV_DEF, converts each
''' row and puts it into TableExpenses at the position reported by SelZeile_Einfuegen. The other
''' option takes a folder with Preferences and Costs subfolders and adds one TableVehicles row per
''' vehicle listed in Preferences\Fahrzeuge.km. For each of those vehicles it calls
''' Import_Expenses_PreviousVersions, which turns that vehicle's cost files into a new CSV under
''' HomePfad. Both paths store the chosen location in MainOptions.DefaultPath, so the next dialog
''' opens there. Texts and messages follow MainOptions.Language, and German is used for any value
''' other than "English".
''' </summary>
Public Class frmImport
    'Tooltip für die Hilftexte definieren
    Private ttpInfo As New ToolTip()

    ''' <summary>
    ''' Control texts and the tooltip are set from the language before the form is shown, and the
    ''' CSV option is preselected, so pressing OK at once starts the CSV import.
    ''' </summary>
    Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Initialisierung des Formulars
        Call Set_Language_frmImport()

        'Konfiguration des Tooltip
        ttpInfo.IsBalloon = True

        'Radiobutton voreinstellen
        rdbCSV.Checked = True

    End Sub

#Region "ControlEvents"

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs one of two imports depending on the selected radio button. Leaving either file dialog
    ''' with Cancel does nothing and keeps this form open. A successful import closes the form.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Variablendeklarationen
        Dim sFile As String = ""
        ' Shared loop counter, reused by the CSV row loop, the vehicle ID scan and the name-list
        ' loop.
        Dim CountX As Integer
        ' Starts at -1, so that with no existing vehicles the first imported vehicle gets ID 0.
        Dim LastVehID As Integer = -1
        Dim answer As MsgBoxResult
        Dim sMessage As String = ""
        Dim curRow, currentExp As DataRow
        Dim ImportExpView As New DataTable("ImportExpView")
        ' ClickPos and ClickMsg are handed to SelZeile_Einfuegen and read back after the call.
        ' They carry the insert position and the flag that stops the import.
        Dim ClickPos As Integer = -1
        Dim ClickMsg As Boolean = False
        ' Collects the names of imported vehicles for the final message and stays Nothing until
        ' the first vehicle is read.
        Dim ImpVeh() As String = Nothing

        'CSV Import abwickeln
        If rdbCSV.Checked = True Then
            ' If MainOptions.DefaultPath cannot be used as the starting folder, the dialog falls
            ' back to the user's Documents folder.
            Try
                ofdImport.InitialDirectory = MainOptions.DefaultPath
            Catch ex As Exception
                ofdImport.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Try

            'OpenFileDialog umschalten (sprachabhӓngig)
            Select Case MainOptions.Language
                ' Any language other than "English" gets the German filter text, and the filter
                ' pattern itself is the same in every case.
                Case Is = "Deutsch"
                    ofdImport.Filter = "CSV Dateien (*.csv)|*.csv"
                Case Is = "English"
                    ofdImport.Filter = "CSV Files (*.csv)|*.csv"
                Case Else
                    ofdImport.Filter = "CSV Dateien (*.csv)|*.csv"
            End Select

            If ofdImport.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Keeps the part of the full name that precedes the trailing file name. If
                ' GetFileNameFromPath returns "x.csv" for "C:\Data\x.csv", Mid takes 13 - 5 = 8
                ' characters and stores "C:\Data\", including the trailing backslash.
                MainOptions.DefaultPath = Mid(ofdImport.FileName, 1, ofdImport.FileName.Length - GetFileNameFromPath(ofdImport.FileName).Length)

                'Data table initialisieren
                ImportExpView.Columns.Add("Category")
                ImportExpView.Columns.Add("Date")
                ImportExpView.Columns.Add("Remarks")
                ImportExpView.Columns.Add("Amount")
                ImportExpView.Columns.Add("Currency")
                ' Typing Date and Amount makes the staging table convert the values that
                ' Read_CSV_DEF stores into DateTime and Single. Column indexes 1 and 3 must stay
                ' in step with the Add order above.
                ImportExpView.Columns(1).DataType = GetType(System.DateTime)
                ImportExpView.Columns(3).DataType = GetType(System.Single)

                'Daten einlesen
                Read_CSV_DEF(ImportExpView, ofdImport.FileName)

                'Wenn CSV Datei Eintrӓge enthӓlt, Einfügen der Eintrӓge in die globale Expenses Table überprüfen
                If ImportExpView.Rows.Count > 0 Then
                    'Schleife durchlaufen um jeden Eintrag einzeln zu speichern
                    For CountX = 0 To ImportExpView.Rows.Count - 1
                        'Neue Zeile anlegen
                        curRow = TableExpenses.NewRow

                        'Daten aus ImportExpView in üblbiches Datenformat umwandeln
                        Call Convert_TableRowView_To_TableRowExpenses(curRow, ImportExpView.Rows(CountX))

                        'Wenn die dgv Expenses einen Eintrag enthӓlt
                        If TableExpenses.Rows.Count > 0 Then
                            'Check duplicate rows
                            Call SelZeile_Einfuegen(ClickPos, curRow, ClickMsg, False)

                            ' A set ClickMsg ends the whole handler at once. Rows already added in
                            ' earlier iterations stay in TableExpenses, and the form stays open.
                            If ClickMsg = False Then
                                If ClickPos > -1 Then
                                    ' A non-negative ClickPos puts the new row at that index. -1
                                    ' means append.
                                    TableExpenses.Rows.InsertAt(curRow, ClickPos)
                                Else
                                    ' When TableExpenses is empty, the duplicate check is skipped
                                    ' and rows are simply appended.
                                    TableExpenses.Rows.Add(curRow)
                                End If
                            Else
                                Exit Sub
                            End If
                        Else
                            'Sonst normale Add-Prozedur ausführen
                            TableExpenses.Rows.Add(curRow)
                        End If
                    Next
                End If

                ' Closes even when the CSV file produced no rows.
                Me.Close()
            End If


        Else
            'Import von Fahrzeugen und Ausgaben aus älteren CarOrganizer Versionen 
            'Ordnerbrowser voreinstellen
            Try
                ' Same fallback as for the file dialog: an unusable DefaultPath is replaced by the
                ' Documents folder.
                fbdImport.SelectedPath = MainOptions.DefaultPath
            Catch ex As Exception
                fbdImport.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Try

            ' The chosen folder is stored before it is checked. A retry after the missing-folder
            ' message therefore opens at this folder.
            If fbdImport.ShowDialog = Windows.Forms.DialogResult.OK Then
                MainOptions.DefaultPath = fbdImport.SelectedPath

                'Überprüfen ob nӧtige Unterordner in gewӓhltem Ordner vorhanden sind 
                If System.IO.Directory.Exists(fbdImport.SelectedPath & "\Preferences") And System.IO.Directory.Exists(fbdImport.SelectedPath & "\Costs") Then
                    'Variable für letzte VehID setzten
                    If Not IsNothing(TableVehicles) Then
                        ' Finds the largest existing vehicle ID in column 0. For IDs 0, 3 and 1
                        ' this gives LastVehID = 3, so imported vehicles get 4, 5 and so on.
                        If TableVehicles.Rows.Count > 0 Then
                            For CountX = 0 To TableVehicles.Rows.Count - 1
                                ' Column 0 is read as Object, so the comparison and the assignment
                                ' rely on late-bound conversion to Integer.
                                If TableVehicles.Rows(CountX)(0) >= LastVehID Then
                                    LastVehID = TableVehicles.Rows(CountX)(0)
                                End If
                            Next
                        End If
                    End If

                    'Vorhandene Fahrzeuge einfügen
                    Try
                        ' Fahrzeuge.km holds one five-line block per vehicle: name, a skipped
                        ' line, the value stored in column 2, a skipped line, and the number of
                        ' the vehicle's old cost files. A "#" line or the end of the file ends the
                        ' list.
                        Dim NewFile As System.IO.FileStream = New System.IO.FileStream(fbdImport.SelectedPath & "\Preferences\Fahrzeuge.km", System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        Using objReader As New System.IO.StreamReader(NewFile)

                        ' Each pass reads exactly one vehicle block. A block cut short by the end
                        ' of the file makes CInt fail on the missing number, and the Catch below
                        ' handles that.
                        Do
                            sFile = objReader.ReadLine

                            ' ReadLine returns Nothing at the end of the stream, so the loop also
                            ' ends when the file has no "#" terminator.
                            If sFile = "#" OrElse sFile Is Nothing Then
                                Exit Do
                            Else
                                'Neuannahme eines Fz insert
                                currentExp = TableVehicles.NewRow

                                'VehID des Fz einlesen
                                currentExp(0) = LastVehID + 1
                                ' Advancing LastVehID here gives each vehicle in the file the next
                                ' consecutive ID.
                                LastVehID = currentExp(0)

                                'Vehicle Name des Fz einlesen
                                currentExp(1) = sFile

                                ' The array grows by one slot per vehicle with Preserve, so
                                ' earlier names are kept. The first vehicle creates a one-element
                                ' array.
                                If IsNothing(ImpVeh) = False Then
                                    ReDim Preserve ImpVeh(UBound(ImpVeh) + 1)
                                Else
                                    ReDim ImpVeh(0)
                                End If

                                ImpVeh(UBound(ImpVeh)) = currentExp(1)

                                'VRN des Fz einlesen
                                sFile = objReader.ReadLine
                                ' The first of the two reads skips a line, and the second one is
                                ' the value kept.
                                sFile = objReader.ReadLine

                                currentExp(2) = sFile

                                'Cost File des Fz einlesen
                                sFile = objReader.ReadLine
                                ' As above, one line is skipped and the next holds the old vehicle
                                ' number that names its cost files.
                                sFile = objReader.ReadLine

                                ' The old number locates the files under Costs, and the new ID
                                ' names the converted output file. Expenses are converted before
                                ' the vehicle row is added, so a failure inside the call that is
                                ' not handled there reaches the Catch before this vehicle is
                                ' added.
                                Call Import_Expenses_PreviousVersions(CInt(sFile), fbdImport.SelectedPath, CInt(currentExp(0)))

                                ' The three numeric columns of a new vehicle start at 0.
                                currentExp(3) = 0
                                currentExp(4) = 0
                                currentExp(5) = 0

                                'Setze Fahrzeug aktiv 
                                currentExp(6) = True

                                'Einfügen der berechneten und eingelesenen Werte in die Vehicles Table
                                TableVehicles.Rows.Add(currentExp)

                            End If
                        Loop
                        ' Disposing the reader at End Using also closes the FileStream it wraps.
                        objReader.Close()
                        End Using

                        ' Nothing here means the file listed no vehicles. No message is shown, but
                        ' the form still closes.
                        If IsNothing(ImpVeh) = False Then
                            ' UBound 0 means exactly one vehicle, which gets the singular wording.
                            If UBound(ImpVeh) = 0 Then
                                Select Case MainOptions.Language
                                    Case Is = "Deutsch"
                                        sMessage = "Der Import des Fahrzeuges '" & ImpVeh(0) & "' war erfolgreich. " & _
                                            "Bitte wӓhlen Sie das Fahrzeug im Drop-Down Menü um die Daten anzuzeigen."
                                    Case Is = "English"
                                        sMessage = "The import of vehicle '" & ImpVeh(0) & "' was successful. " & _
                                            "Please select the vehicle in the drop down menu to show the data."
                                    Case Else
                                        sMessage = "Der Import des Fahrzeuges '" & ImpVeh(0) & "' war erfolgreich. " & _
                                            "Bitte wӓhlen Sie das Fahrzeug im Drop-Down Menü um die Daten anzuzeigen."
                                End Select
                            Else
                                ' Joins all names with commas. For vehicles A, B and C the text
                                ' becomes "A, B, C", which is then placed in the plural message.
                                For CountX = 0 To UBound(ImpVeh)
                                    If CountX = 0 Then
                                        sMessage = ImpVeh(0)
                                    Else
                                        sMessage = sMessage & ", " & ImpVeh(CountX)
                                    End If
                                Next

                                Select Case MainOptions.Language
                                    Case Is = "Deutsch"
                                        sMessage = "Der Import der Fahrzeuge '" & sMessage & "' war erfolgreich. " & _
                                        "Bitte wӓhlen Sie ein Fahrzeug im Drop-Down Menü um die Daten anzuzeigen."
                                    Case Is = "English"
                                        sMessage = "The import of vehicles '" & sMessage & "' was successful. " & _
                                        "Please select a vehicle in the drop down menu to show the data."
                                    Case Else
                                        sMessage = "Der Import der Fahrzeuge '" & sMessage & "' war erfolgreich. " & _
                                        "Bitte wӓhlen Sie ein Fahrzeug im Drop-Down Menü um die Daten anzuzeigen."
                                End Select
                            End If

                            ' MsgTitle is the shared caption used for every message box in this
                            ' form.
                            MsgBox(sMessage, MsgBoxStyle.OkOnly, MsgTitle)
                        End If

                        ' Closing happens only after the whole file was read without an exception.
                        Me.Close()
                    Catch ex As Exception
                        ' Any failure, such as a missing Fahrzeuge.km, a non-numeric cost-file
                        ' number or a conversion error, is shown as text and leaves the form open.
                        ' Vehicles added before the failure remain in TableVehicles.
                        MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
                    End Try

                Else
                    ' Reached when either Preferences or Costs is missing under the chosen folder.
                    ' Both subfolders are required.
                    Select Case MainOptions.Language
                        Case Is = "Deutsch"
                            answer = MsgBox("Die erforderlichen Unterordner 'Costs' und 'Preferences' existieren nicht im angegebenen Verzeichnis. " & _
                                "Bitte überprüfen Sie den Pfadnamen!", MsgBoxStyle.OkCancel, MsgTitle)
                        Case Is = "English"
                            answer = MsgBox("The required sub-folders 'Costs' and 'Preferences' do not exist in the directory you selected. " & _
                                "Please check the name of the path!", MsgBoxStyle.OkCancel, MsgTitle)
                        Case Else
                            answer = MsgBox("Die erforderlichen Unterordner 'Costs' und 'Preferences' existieren nicht im angegebenen Verzeichnis. " & _
                                "Bitte überprüfen Sie den Pfadnamen!", MsgBoxStyle.OkCancel, MsgTitle)
                    End Select

                    ' OK calls this handler again, which reopens the folder browser at the folder
                    ' just chosen. Cancel closes the dialog without importing.
                    If answer = MsgBoxResult.Ok Then
                        btnOK_Click(sender, e)
                    Else
                        Me.Close()
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region "CustomSubs"
    'Setzen der Texte/Labels im Dialog auf die eingestellte Sprache
    Private Sub Set_Language_frmImport()
        ' Unknown language values get the German texts, the same as "Deutsch". The OK button text
        ' is not changed here.
        Select Case MainOptions.Language
            Case Is = "Deutsch"
                'Standardbuttons
                btnCancel.Text = "Abbrechen"

                'Import Optionen
                rdbOldRel.Text = "Daten aus ӓlteren CarOrganizer Versionen..."
                rdbCSV.Text = "Daten im *.CSV Format..."

                'Tooltip
                ttpInfo.SetToolTip(pnlHilfe, "Importieren Sie Daten im *.CSV Format oder" & ControlChars.Lf & _
                    "Daten aus ӓlteren Versionen von CarOrganizer..." & ControlChars.Lf & _
                    "(Die neuen Daten werden angehӓngt. Es werden keine bestehenden Daten überschrieben)")
            Case Is = "English"
                'Standardbuttons
                btnCancel.Text = "Cancel"

                'Import Optionen
                rdbOldRel.Text = "Data from previous releases of this software..."
                rdbCSV.Text = "Data in *.CSV format..."

                'Tooltip
                ttpInfo.SetToolTip(pnlHilfe, "Import data in *.CSV format or data" & ControlChars.Lf & _
                    "from older releases of CarOrganizer..." & ControlChars.Lf & _
                    "(The new data will be added. No existing data will be overwritten.)")
            Case Else
                'Standardbuttons
                btnCancel.Text = "Abbrechen"

                'Import Optionen
                rdbOldRel.Text = "Daten aus ӓlteren CarOrganizer Versionen..."
                rdbCSV.Text = "Daten im *.CSV Format..."

                'Tooltip
                ttpInfo.SetToolTip(pnlHilfe, "Importieren Sie Daten im *.CSV Format oder" & ControlChars.Lf & _
                    "Daten aus ӓlteren Versionen von CarOrganizer..." & ControlChars.Lf & _
                    "(Die neuen Daten werden angehӓngt. Es werden keine bestehenden Daten überschrieben)")
        End Select
    End Sub

    ''' <summary>
    ''' Converts one vehicle's old cost data into the ten-column expense layout and writes it to
    ''' "&lt;NewVehID&gt;_exp.csv" under HomePfad\Costs. If "&lt;ImpVehID&gt;_Kosten.csv" exists,
    ''' only that file is used. Otherwise every "&lt;ImpVehID&gt;_Kosten*.km" file is read and
    ''' merged by date.
    ''' </summary>
    Private Sub Import_Expenses_PreviousVersions(ByVal ImpVehID As Integer, ByVal ImportPath As String, ByVal NewVehID As Integer)
        'Importiert die Kosten- und Fahrzeugdaten aus älteren CarOrganizer Version in das Format der neuen

        'Variablendeklarationen
        Dim sCFile As String = ""
        ' DirCallCount only tells the first Dir call apart from the ones that continue the search.
        Dim CountX, DirCallCount As Integer
        ' HomePfad is joined without a separator, so it has to end with one for the file to land
        ' in the Costs folder.
        Dim ImportFile As String = HomePfad & "Costs\" & NewVehID & "_exp.csv"
        Dim sFuel As String = ""
        Dim LastPos As Integer = -1
        Dim TableExpImp As New DataTable("ImportExp")
        Dim curRow As DataRow = Nothing
        ' Starts empty. In the CSV case it is passed to Import_CSV and read back after the call.
        ' In the .km case it is replaced by a new table for each file.
        Dim OldFile As DataTable = New DataTable

        'DGV initialisieren
        TableExpImp.Columns.Add("Category")                     'Category
        ' Both this table and the per-file table use the same column order. Later code copies by
        ' index 0 to 9, so the Add order must stay identical in both.
        TableExpImp.Columns.Add("Date")                         'Date
        TableExpImp.Columns.Add("Mileage")                      'Mileage
        TableExpImp.Columns.Add("Mileage_Unit")                 'Mileage Unit
        TableExpImp.Columns.Add("FuelAmount")                   'Nett FuelAmount
        TableExpImp.Columns.Add("FuelAmount_Unit")              'FuelAmount Unit
        TableExpImp.Columns.Add("Full")                         'Full FuelAmount
        TableExpImp.Columns.Add("Notes")                        'Notes
        TableExpImp.Columns.Add("Amount")                       'Total Amount
        TableExpImp.Columns.Add("Currency")                     'Currency
        TableExpImp.Columns(1).DataType = GetType(System.DateTime)
        TableExpImp.Columns(2).DataType = GetType(System.Int32)
        TableExpImp.Columns(4).DataType = GetType(System.Single)
        TableExpImp.Columns(6).DataType = GetType(System.Boolean)
        TableExpImp.Columns(8).DataType = GetType(System.Single)

        'Prüfen ob die Dateien im neuen Format vorliegen
        If System.IO.File.Exists(ImportPath & "\Costs\" & ImpVehID & "_Kosten.csv") Then
            Call Import_CSV(OldFile, ImportPath & "\Costs\" & ImpVehID & "_Kosten.csv")
            If IsNothing(OldFile) = False Then
                'Prüflauf um zu schauen ob die obligatorischen Felder in der Datei angegeben sind
                If OldFile.Columns.Count = 7 And OldFile.Rows.Count > 0 Then
                    For CountX = 0 To OldFile.Rows.Count - 1
                        curRow = TableExpImp.NewRow

                        'Category
                        curRow(0) = OldFile.Rows(CountX)(0)

                        'Date
                        curRow(1) = OldFile.Rows(CountX)(1)

                        ' "Tanken" and "Fuel" are the fuel category names. For every other
                        ' category, source column 2 holds the note instead of a mileage.
                        If curRow(0) = "Tanken" Or curRow(0) = "Fuel" Then
                            'Mileage
                            If OldFile.Rows(CountX)(2) <> "" Then
                                ' An empty mileage becomes 0. Any other text must convert with
                                ' CInt.
                                curRow(2) = CInt(OldFile.Rows(CountX)(2))
                            Else
                                curRow(2) = 0
                            End If

                            'Mileage Units
                            curRow(3) = "km"

                            'FuelAmount
                            If OldFile.Rows(CountX)(3) <> "" Then
                                ' CSng parses with the current culture, so the decimal separator
                                ' in the file has to match the system setting.
                                curRow(4) = CSng(OldFile.Rows(CountX)(3))
                            Else
                                curRow(4) = 0.0
                            End If

                            'FuelAmount Unit
                            curRow(5) = "l"

                            'FuelAmount full
                            curRow(6) = CBool(OldFile.Rows(CountX)(4))

                            'Notes
                            curRow(7) = ""
                        Else
                            'Mileage
                            curRow(2) = 0

                            'Mileage Unit
                            curRow(3) = "km"

                            'FuelAmount
                            curRow(4) = 0.0

                            'FuelAmount Unit
                            curRow(5) = "l"

                            'FuelAmount full
                            curRow(6) = False

                            'Notes
                            curRow(7) = OldFile.Rows(CountX)(2)
                        End If

                        'Amount
                        If OldFile.Rows(CountX)(5) <> "" Then
                            ' Same rule as for mileage: an empty amount is stored as 0.
                            curRow(8) = CSng(OldFile.Rows(CountX)(5))
                        Else
                            curRow(8) = 0.0
                        End If

                        'Currency
                        curRow(9) = OldFile.Rows(CountX)(6)

                        TableExpImp.Rows.Add(curRow)
                    Next
                End If
            End If
        Else
            'Einlesen und Einfügen WENN vorhanden der alten Kostendaten
            DirCallCount = 0
            ' Dir with a pattern starts the search and Dir() without arguments continues it, so
            ' DirCallCount tells the first call apart. An empty result means no further matching
            ' file.
            Do
                If DirCallCount = 0 Then
                    ' The search pattern is only passed on the first pass.
                    sCFile = Dir(ImportPath & "\Costs\" & ImpVehID & "_Kosten*.km")
                Else
                    sCFile = Dir()
                End If

                If sCFile = "" Then
                    Exit Do
                Else
                    Try
                        ' A .km file holds records that each start with a "$" line, followed by
                        ' category and date. Fuel records then have a mileage (or "#" for none),
                        ' an extra line that is only present when a mileage was given, and a fuel
                        ' amount (or "#"). Other records have note lines closed by "#" and one
                        ' more line. Every record ends with amount and currency.
                        Dim NewFile As System.IO.FileStream = New System.IO.FileStream(ImportPath & "\Costs\" & sCFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        Using objReader As New System.IO.StreamReader(NewFile)

                        ' A fresh table per file keeps rows of earlier files out of the merge
                        ' below.
                        OldFile = New DataTable

                        'Datei einlesen und prüfen od das Format OK ist
                        'DGV initialisieren
                        OldFile.Columns.Add("Category")                     'Category
                        OldFile.Columns.Add("Date")                         'Date
                        OldFile.Columns.Add("Mileage")                      'Mileage
                        OldFile.Columns.Add("Mileage_Unit")                 'Mileage Unit
                        OldFile.Columns.Add("FuelAmount")                   'Nett FuelAmount
                        OldFile.Columns.Add("FuelAmount_Unit")              'FuelAmount Unit
                        OldFile.Columns.Add("Full")                         'Full FuelAmount
                        OldFile.Columns.Add("Notes")                        'Notes
                        OldFile.Columns.Add("Amount")                       'Total Amount
                        OldFile.Columns.Add("Currency")                     'Currency
                        OldFile.Columns(1).DataType = GetType(System.DateTime)
                        OldFile.Columns(2).DataType = GetType(System.Int32)
                        OldFile.Columns(4).DataType = GetType(System.Single)
                        OldFile.Columns(6).DataType = GetType(System.Boolean)
                        OldFile.Columns(8).DataType = GetType(System.Single)

                        ' A line other than "$" makes the ElseIf read one more line. That second
                        ' line ends the file if it is empty or the end of the stream, because VB
                        ' treats Nothing as equal to "". Otherwise both lines are skipped.
                        Do
                            'WERT einlesen
                            If objReader.ReadLine = "$" Then
                                'Neue Zeile definieren
                                curRow = OldFile.NewRow

                                'Category einlesen
                                curRow(0) = objReader.ReadLine

                                'Date einlesen
                                curRow(1) = CDate(objReader.ReadLine)

                                'Mileage, Mileage_Unit, FuelAmount, FuelAmount_Unit, FuelAmount full, Notes
                                If curRow(0) = "Tanken" Or curRow(0) = "Fuel" Then
                                    'Mileage einlesen
                                    sFuel = objReader.ReadLine.Trim
                                    ' With a mileage present, the line after it is read and
                                    ' dropped. With "#" nothing more is consumed, so the next read
                                    ' is the fuel amount in both layouts.
                                    If sFuel <> "#" Then
                                        'Mileage einlesen
                                        curRow(2) = CInt(sFuel)

                                        'Mileage unit einlesen
                                        curRow(3) = "km"

                                        sFuel = objReader.ReadLine.Trim
                                    Else
                                        curRow(2) = 0

                                        curRow(3) = "km"


                                    End If

                                    'Fuel Amount einlesen
                                    sFuel = objReader.ReadLine.Trim
                                    ' A "#" fuel amount becomes 0. Every fuel record from .km
                                    ' files is marked as full.
                                    If sFuel <> "#" Then
                                        curRow(4) = CSng(sFuel)

                                        'Fuel Amount unit einlesen
                                        curRow(5) = "l"
                                    Else
                                        curRow(4) = 0.0

                                        'Fuel Amount unit einlesen
                                        curRow(5) = "l"
                                    End If

                                    'FuelFull einlesen
                                    curRow(6) = True

                                    'Notes einlesen
                                    curRow(7) = ""

                                Else
                                    'Nur Notes einlesen
                                    curRow(2) = 0
                                    curRow(3) = "km"

                                    curRow(4) = 0.0
                                    curRow(5) = "l"

                                    curRow(6) = False

                                    ' The first note line is taken as it is, without trimming.
                                    curRow(7) = objReader.ReadLine

                                    sFuel = objReader.ReadLine
                                    Do While sFuel <> "#" AndAlso sFuel IsNot Nothing
                                        ' Continuation lines are joined with "<br/>". Notes "a",
                                        ' "b" followed by "#" become "a<br/>b".
                                        curRow(7) = curRow(7) & "<br/>" & sFuel
                                        sFuel = objReader.ReadLine
                                    Loop

                                    ' The line after the "#" is read and discarded before the
                                    ' amount.
                                    sFuel = objReader.ReadLine
                                End If

                                'Expense Amount einlesen
                                curRow(8) = CSng(objReader.ReadLine)

                                'Expense Currency einlesen
                                curRow(9) = objReader.ReadLine

                                ' Rows keep the order in which they appear in the file.
                                OldFile.Rows.Add(curRow)
                            ElseIf objReader.ReadLine = "" Then
                                Exit Do
                            End If
                        Loop

                        objReader.Close()
                        End Using

                        'Temporäre Datentabelle der alten Kosten in vorhandene Kostendaten einfügen
                        If OldFile.Rows.Count > 0 And TableExpImp.Rows.Count > 0 Then
                            ' The first existing row dated after this file's first row marks the
                            ' insert point. Only the first row's date is compared, so the rows of
                            ' one file stay together in their own order.
                            LastPos = -1
                            For CountX = 0 To TableExpImp.Rows.Count - 1
                                ' Example: existing dates Jan, Mar and May with a first file date
                                ' in Feb give LastPos 1. The file's rows go to indexes 1, 2 and so
                                ' on, ahead of Mar. If no existing date is later, LastPos stays -1
                                ' and the rows are appended.
                                If CDate(OldFile.Rows(0)(1)) < CDate(TableExpImp.Rows(CountX)(1)) Then
                                    LastPos = CountX
                                    Exit For
                                End If
                            Next

                            For CountX = 0 To OldFile.Rows.Count - 1
                                curRow = TableExpImp.NewRow
                                curRow(0) = OldFile.Rows(CountX)(0)
                                curRow(1) = OldFile.Rows(CountX)(1)
                                curRow(2) = OldFile.Rows(CountX)(2)
                                curRow(3) = OldFile.Rows(CountX)(3)
                                curRow(4) = OldFile.Rows(CountX)(4)
                                curRow(5) = OldFile.Rows(CountX)(5)
                                curRow(6) = OldFile.Rows(CountX)(6)
                                curRow(7) = OldFile.Rows(CountX)(7)
                                curRow(8) = OldFile.Rows(CountX)(8)
                                curRow(9) = OldFile.Rows(CountX)(9)

                                If LastPos > -1 Then
                                    TableExpImp.Rows.InsertAt(curRow, LastPos)
                                    ' Advancing the position keeps each inserted row after the one
                                    ' inserted just before it.
                                    LastPos = LastPos + 1
                                Else
                                    TableExpImp.Rows.Add(curRow)
                                End If
                            Next
                        Else
                            ' Taken for the first file with rows, since TableExpImp starts empty
                            ' in this branch, and for a file that yielded no rows, where the loop
                            ' adds nothing.
                            For CountX = 0 To OldFile.Rows.Count - 1
                                curRow = TableExpImp.NewRow
                                curRow(0) = OldFile.Rows(CountX)(0)
                                curRow(1) = OldFile.Rows(CountX)(1)
                                curRow(2) = OldFile.Rows(CountX)(2)
                                curRow(3) = OldFile.Rows(CountX)(3)
                                curRow(4) = OldFile.Rows(CountX)(4)
                                curRow(5) = OldFile.Rows(CountX)(5)
                                curRow(6) = OldFile.Rows(CountX)(6)
                                curRow(7) = OldFile.Rows(CountX)(7)
                                curRow(8) = OldFile.Rows(CountX)(8)
                                curRow(9) = OldFile.Rows(CountX)(9)

                                TableExpImp.Rows.Add(curRow)
                            Next
                        End If
                    Catch ex As Exception
                        ' A failure in any .km file ends the method before anything is written, so
                        ' no expense file is created for this vehicle. The caller still adds the
                        ' vehicle row.
                        MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
                        Exit Sub
                    End Try
                End If

                'Increase Counter
                DirCallCount = DirCallCount + 1

            Loop
        End If

        'DB schreiben
        Call Write_CSV(TableExpImp, ImportFile)

    End Sub

#End Region

End Class
