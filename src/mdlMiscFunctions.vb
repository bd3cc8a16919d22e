' Helpers for a vehicle cost, fuel and driver's-log program. They work on module-level tables and
' arrays such as TableExpenses, TableDriverLog, TableNotes, TableVehicles, Categories and
' Currencies. Expense rows have ten columns (category, date, mileage, unit, fuel amount, unit,
' full flag, notes, amount, currency), and a date range from Determine_StartEndDates filters them
' into display, chart, consumption and category-sum tables. Fuel rows are recognised only by the
' category "Tanken" or "Fuel", and amounts pass through Factor_Currency, with -1 marking an
' unknown currency. Determine_VehicleCompData repeats these steps per vehicle into VehCompData,
' which Determine_ColorTableComparison condenses, and "English" selects English text while any
' other language value selects German.
Imports System.Globalization
Imports System.Drawing.Printing

Partial Module mdlMiscFunctions

    ''' <summary>
    ''' Makes sure Categories holds the fuel category under the name for the current language,
    ''' appending one entry when it is missing. Only the current language's name is searched, so
    ''' with language "English" an existing "Tanken" entry does not count and "Fuel" is added beside
    ''' it. "Deutsch" and every other language value use "Tanken". The rest of the module recognises
    ''' fuel rows only by the category text "Tanken" or "Fuel", so this name decides which rows get
    ''' mileage and consumption handling.
    ''' </summary>
    Public Sub Check_Categ_Fuel()

        Dim fuelFound As Boolean = False

        If Not IsNothing(Categories) Then
            For i = 0 To UBound(Categories)

                ' Each language value picks one name to look for, and the loop ends at the first
                ' match.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        If Categories(i).Name = "Tanken" Then
                            fuelFound = True
                            Exit For
                        End If
                    Case "English"
                        If Categories(i).Name = "Fuel" Then
                            fuelFound = True
                            Exit For
                        End If
                    Case Else
                        If Categories(i).Name = "Tanken" Then
                            fuelFound = True
                            Exit For
                        End If
                End Select

            Next
        Else
            fuelFound = False
        End If

        If fuelFound = False Then

            ' ReDim Preserve grows the array by one and keeps the existing entries. When
            ' Categories was Nothing, a fresh one-element array is made instead, so in both cases
            ' the new slot is UBound(Categories).
            If IsNothing(Categories) = False Then
                ReDim Preserve Categories(UBound(Categories) + 1)
            Else
                ReDim Categories(0)
            End If

            ' The appended name follows the same language rule as the search above, so a later
            ' call with the same language finds it and adds nothing.
            Select Case MainOptions.Language
                Case "Deutsch"
                    Categories(UBound(Categories)).Name = "Tanken"
                Case "English"
                    Categories(UBound(Categories)).Name = "Fuel"
                Case Else
                    Categories(UBound(Categories)).Name = "Tanken"
            End Select

            ' The new category starts without remarks.
            Categories(UBound(Categories)).Remarks = Nothing

        End If


    End Sub

    ''' <summary>
    ''' Searches TableVehicles row by row for the first row whose column 0 equals ident and returns
    ''' that row's column 1 as text. It returns "" when the table is Nothing, has no rows or holds
    ''' no matching id.
    ''' </summary>
    Public Function Erm_FzgName(ByVal ident As Integer) As String
        'Ermittelt den Fahrzeugnamen ausgehend von der Fahrzeug-ID 
        Dim Index As Integer = 0

        Erm_FzgName = ""

        If IsNothing(TableVehicles) = False Then
            If TableVehicles.Rows.Count > 0 Then

                For Index = 0 To TableVehicles.Rows.Count - 1

                    ' Column 0 is compared to the integer id with late-bound equality, so the cell
                    ' value is converted for the comparison.
                    If TableVehicles.Rows(Index).Item(0) = ident Then
                        Erm_FzgName = CStr(TableVehicles.Rows(Index).Item(1))
                        Exit For
                    End If

                Next

            End If
        End If

    End Function

    ''' <summary>
    ''' Uses the same search as Erm_FzgName but returns the row index of the first match in
    ''' TableVehicles. It returns -1 when the table is Nothing, empty or has no row with that id in
    ''' column 0.
    ''' </summary>
    Public Function Determine_RowIdxVehicle(ByVal Ident As Integer) As Integer
        'Ermittelt die Index-Nummer der sich in dem Ident steht.

        Dim Zaehler As Integer = 0

        Determine_RowIdxVehicle = -1

        If IsNothing(TableVehicles) = False Then
            If TableVehicles.Rows.Count > 0 Then

                For Zaehler = 0 To TableVehicles.Rows.Count - 1

                    If TableVehicles.Rows(Zaehler).Item(0) = Ident Then
                        Determine_RowIdxVehicle = Zaehler
                        Exit For
                    End If

                Next

            End If
        End If

    End Function

    ''' <summary>
    ''' Records Stichwort as a remembered entry for the field named SpaltenName in TableNotes, where
    ''' column 0 holds the field name and column 1 all of its keywords joined by ";". A field seen
    ''' for the first time gets a new row; otherwise the keyword is appended only if it is not
    ''' already in the list. Example: the row holds "north;south"; saving "east" gives
    ''' "north;south;east", and saving "south" leaves it unchanged. Bemerkung_Vorschlagen reads
    ''' these lists back for completion.
    ''' </summary>
    Public Sub Bemerkung_Speichern(ByVal Stichwort As String, ByVal SpaltenName As String)

        Dim Index As Integer
        Dim Stichworte() As String
        Dim ExistDeja As Boolean = False
        Dim RowIdx As Integer = -1
        Dim NewRow As DataRow = Nothing

        ' Nothing is stored when TableNotes is Nothing.
        If IsNothing(TableNotes) = False Then
            If TableNotes.Rows.Count > 0 Then
                ' The first row with the matching field name wins; RowIdx stays -1 if none
                ' matches.
                For Idx = 0 To TableNotes.Rows.Count - 1
                    If TableNotes.Rows(Idx).Item(0) = SpaltenName Then
                        RowIdx = Idx
                        Exit For
                    End If
                Next
            Else
                RowIdx = -1
            End If

            If RowIdx = -1 Then
                NewRow = TableNotes.NewRow
                NewRow(0) = SpaltenName
                NewRow(1) = Stichwort
                TableNotes.Rows.Add(NewRow)
            Else
                ' An empty keyword cell is overwritten with the single keyword instead of getting
                ' a leading ";".
                If TableNotes.Rows(RowIdx).Item(1) <> "" Then

                    ' Each stored keyword is compared whole, so a keyword that is only a prefix of
                    ' a stored one still counts as new and is appended.
                    Stichworte = Split(CStr(TableNotes.Rows(RowIdx).Item(1)), ";", , CompareMethod.Binary)

                    If IsNothing(Stichworte) = False Then
                        For Idx = 0 To UBound(Stichworte)
                            If Stichworte(Idx) = Stichwort Then
                                ExistDeja = True
                                Exit For
                            End If
                        Next
                    End If

                    If ExistDeja = False Then
                        ' Appending keeps the earlier keywords in their original order, which is
                        ' also the order in which Bemerkung_Vorschlagen tries them.
                        TableNotes.Rows(RowIdx).Item(1) = TableNotes.Rows(RowIdx).Item(1) & ";" & Stichwort
                    End If

                Else
                    TableNotes.Rows(RowIdx).Item(1) = Stichwort
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Autocompletes a text box from the keywords stored for SpaltenName. The first keyword that
    ''' begins with the typed text and is longer than it replaces the text, and the appended part is
    ''' selected so further typing overwrites it. Example: the text "no" with keywords "north;south"
    ''' becomes "north", with selection start 2 and length 3, highlighting "rth".
    ''' </summary>
    Public Sub Bemerkung_Vorschlagen(ByRef txtText As TextBox, ByVal SpaltenName As String)

        Dim Index As Integer = 0
        ' The typed text is saved before any change because its length marks where the suggested
        ' part begins.
        Dim Akt_Text As String = txtText.Text
        Dim FirstItem As Integer = -1
        Dim AllItems() As String = Nothing

        ' Suggestions are only made when nothing is selected. After a completion the added part is
        ' selected, so a further call does nothing until the user types over or clears that
        ' selection.
        If TableNotes IsNot Nothing And txtText.SelectionLength = 0 Then

            If TableNotes.Rows.Count > 0 Then
                For Index = 0 To TableNotes.Rows.Count - 1
                    If SpaltenName = TableNotes.Rows.Item(Index).Item(0) Then
                        FirstItem = Index
                        Exit For
                    End If
                Next

                If FirstItem > -1 Then
                    AllItems = Split(TableNotes.Rows.Item(FirstItem).Item(1), ";", , CompareMethod.Binary)
                    If IsNothing(AllItems) = False Then
                        For Index = 0 To UBound(AllItems)
                            ' Mid(...,1,Len(text)) takes the keyword's prefix of the typed length.
                            ' An empty text matches every keyword's empty prefix, so the first
                            ' keyword that is not itself empty is offered. The second test skips
                            ' an exact match, which would leave nothing to select.
                            If txtText.Text = Mid(AllItems(Index), 1, Len(txtText.Text)) And txtText.Text <> AllItems(Index) Then
                                txtText.Text = AllItems(Index)
                                txtText.SelectionStart = Len(Akt_Text)
                                txtText.SelectionLength = Len(txtText.Text) - txtText.SelectionStart
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns a row of the five-column display table (category, date, remarks, amount, currency)
    ''' back into the ten expense columns. For fuel rows, the remarks string built by
    ''' Determine_TableViewMain is parsed back into mileage and fuel values. Other rows keep the
    ''' remarks as notes and get zero mileage and amount with the configured default units.
    ''' </summary>
    Public Sub Convert_TableRowView_To_TableRowExpenses(ByRef TableRowExp As DataRow, ByVal TableRowView As DataRow)

        Dim FuelConsumption() As String = Nothing
        Dim KonvFuelConsumption As String = ""

        ' CDate turns the displayed date back into a Date value for the expense row.
        TableRowExp(0) = TableRowView(0)
        TableRowExp(1) = CDate(TableRowView(1))
        ' The display row carries no full-tank flag, so the converted row always has it set to
        ' False.
        TableRowExp(6) = False

        If TableRowView(0) = "Tanken" Or TableRowView(0) = "Fuel" Then

            'Unterscheiden, ob Verbrauchswert mit eingegeben oder nicht
            If TableRowView(2) <> "" Then

                ' The parentheses are removed so that "10600 km (45 l)" becomes "10600 km 45 l",
                ' which splits on spaces into four parts: mileage, unit, amount, unit.
                KonvFuelConsumption = CStr(TableRowView(2)).Replace("(", "")
                KonvFuelConsumption = KonvFuelConsumption.Replace(")", "")
                FuelConsumption = Split(KonvFuelConsumption, " ", , CompareMethod.Binary)

                If Not IsNothing(FuelConsumption) Then
                    ' Two parts mean only one of the values was shown, and the unit word decides
                    ' which. "10600 km" is a mileage, so the fuel fields get 0 and the configured
                    ' fuel unit. Anything else, such as "45 l", is read as a fuel amount with the
                    ' configured mileage unit.
                    If UBound(FuelConsumption) = 1 Then
                        If FuelConsumption(1) = "km" Or FuelConsumption(1) = "mi" Then
                            TableRowExp(2) = FuelConsumption(0)
                            TableRowExp(3) = FuelConsumption(1)
                            TableRowExp(4) = 0.0
                            ' Translate_Unit_Idx_To_Name turns the configured unit index into the
                            ' stored unit text, for example fuel index 0 into "l".
                            TableRowExp(5) = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
                        Else
                            TableRowExp(2) = 0
                            TableRowExp(3) = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
                            TableRowExp(4) = FuelConsumption(0)
                            TableRowExp(5) = FuelConsumption(1)
                        End If

                    ElseIf UBound(FuelConsumption) = 3 Then
                        ' Four parts come from the full "mileage unit (amount unit)" form and map
                        ' one to one onto columns 2 to 5.
                        TableRowExp(2) = FuelConsumption(0)
                        TableRowExp(3) = FuelConsumption(1)
                        TableRowExp(4) = FuelConsumption(2)
                        TableRowExp(5) = FuelConsumption(3)
                    End If
                Else
                    TableRowExp(2) = 0
                    TableRowExp(3) = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
                    TableRowExp(4) = 0.0
                    TableRowExp(5) = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
                End If

            Else
                TableRowExp(2) = 0
                TableRowExp(3) = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
                TableRowExp(4) = 0.0
                TableRowExp(5) = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
            End If

            ' Fuel rows keep no free-text notes, because their remarks column held the mileage and
            ' amount instead.
            TableRowExp(7) = ""

        Else

            TableRowExp(2) = 0
            TableRowExp(3) = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
            TableRowExp(4) = 0.0
            TableRowExp(5) = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
            TableRowExp(7) = TableRowView(2)

        End If

        ' The amount is stored as text with two decimals. Format uses the current culture, so the
        ' decimal separator follows the system settings.
        TableRowExp(8) = Format(CSng(TableRowView(3)), "0.00")
        TableRowExp(9) = TableRowView(4)

    End Sub

    ''' <summary>
    ''' Totals column 3 of every row in Tabelle after multiplying it by the factor Factor_Currency
    ''' returns for the currency name in column 4. A row whose currency yields factor 0 sets the
    ''' result to -1 and stops the sum, so callers can tell an unknown currency from a real total.
    ''' Example: amounts 10 and 5 with factors 1 and 2 give 20. An empty or Nothing table gives 0.
    ''' </summary>
    Public Sub GesamtSumme(ByVal Tabelle As DataTable, ByRef Ergebnis As Single)
        'Berechnet den Gesamtbetrag der Gesamt-Tabelle (Eingangetabelle)
        'Class-Variable CurrencyArray: enthält alle Faktoren 
        Dim Faktor As Single = 0
        Dim Index As Integer
        Ergebnis = 0

        If IsNothing(Tabelle) = False Then
            If Tabelle.Rows.Count > 0 Then
                For Index = 0 To Tabelle.Rows.Count - 1

                    Faktor = Factor_Currency(Tabelle.Rows(Index).Item(4))

                    If Faktor = 0 Then
                        Ergebnis = -1
                        Exit For
                    Else
                        Ergebnis = Ergebnis + (Tabelle.Rows(Index).Item(3) * Faktor)
                    End If

                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sums like GesamtSumme but only over the selected rows of a grid, reading the amount from
    ''' cell column 3 and the currency from column 4. Unselected rows are skipped, -1 again marks an
    ''' unknown currency, and no selection gives 0.
    ''' </summary>
    Public Sub ZwischenSumme(ByVal Grid As DataGridView, ByRef Ergebnis As Single)
        'legt das Zwischesumme der Tabelle Gesamt (Ausgangstabelle, also noch nicht gefiltert) fest
        Dim Faktor As Single = 0
        Dim Index As Integer
        Ergebnis = 0

        If Grid.RowCount > 0 Then
            For Index = 0 To Grid.Rows.Count - 1

                If Grid.Rows(Index).Selected = True Then
                    Faktor = Factor_Currency(Grid.Item(4, Index).Value)

                    If Faktor = 0 Then
                        Ergebnis = -1
                        Exit For
                    Else
                        ' CSng converts the cell value, which may be text, before it is
                        ' multiplied.
                        Ergebnis = Ergebnis + (CSng(Grid.Item(3, Index).Value) * Faktor)
                    End If
                End If

            Next

        End If
    End Sub

    ''' <summary>
    ''' Returns the text after the last backslash of FilePath, or the whole text when it has no
    ''' backslash; an empty path returns Nothing. Counting starts at 1 for the last character and
    ''' walks left from the one before it until a backslash is found. Example: "C:\dir\ab.txt" has
    ''' 13 characters; positions 12 down to 8 add five to the count, position 7 is the backslash,
    ''' and Right takes 6 characters, "ab.txt".
    ''' </summary>
    Public Function GetFileNameFromPath(ByVal FilePath As String) As String

        Dim Index As Integer = 0
        Dim Zaehler As Integer = 1

        GetFileNameFromPath = Nothing

        If FilePath <> "" Then

            If InStr(FilePath, "\") = 0 Then
                GetFileNameFromPath = FilePath
            Else
                For Index = Len(FilePath) - 1 To 1 Step -1
                    If Mid(FilePath, Index, 1) <> "\" Then
                        Zaehler = Zaehler + 1
                    Else
                        Exit For
                    End If
                Next

                If Zaehler > 0 Then
                    GetFileNameFromPath = Right(FilePath, Zaehler)
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Finds the row index in TableExpenses where a new expense row Zeile should be inserted so
    ''' rows stay in date order, and returns it in SelZeile. SelZeile is -1 when no row in the
    ''' searched range is later. For fuel rows with a mileage, the odometer reading also decides the
    ''' place: the new row must lie between the last fuel row with a lower or equal reading and the
    ''' first with a higher one. A date that contradicts this order is moved to the neighbour's date
    ''' after an OK/Cancel prompt, and Cancel sets Fehler and returns -1.
    ''' </summary>
    Public Sub SelZeile_Einfuegen(ByRef SelZeile As Integer, ByRef Zeile As DataRow, ByRef Fehler As Boolean, ByVal ShowWarning As Boolean)
        'Ermittelt die Rangfolge des Datums einer neuen Eingabe im Vergleich zu den vorhandenen Daten.

        Dim Index As Integer
        Dim IndexH As Integer
        Dim Verwerfen As Boolean = False
        Dim DeltaKilometer As Single
        Dim HtIdxMaxMax As Integer
        Dim HtIdxMinMax As Integer
        Dim DeltaKilometerMax As Single
        Dim DeltaKilometerMin As Single
        Dim TankDatum As Date
        Dim Result As MsgBoxResult
        Dim SearchForEgalDM As Boolean
        Dim Message As String = ""

        SelZeile = -1

        HtIdxMinMax = -1
        Fehler = False
        ' SearchForEgalDM stays True while the date fits the odometer order and turns False only
        ' when a date conflict is found.
        SearchForEgalDM = True

        If IsNothing(TableExpenses) = False Then
            If TableExpenses.Rows.Count > 0 Then

                'Die zu speichernde Angabe ist ein Tankvorgang
                If (Zeile(0) = "Tanken" Or Zeile(0) = "Fuel") And Zeile(2) > 0 Then

                    ' This branch runs only for fuel rows with a mileage above 0. IndexH will hold
                    ' the last fuel row whose reading is not above the new one, and HtIdxMaxMax
                    ' the first fuel row whose reading is above it; -1 means there is none.
                    IndexH = -1
                    HtIdxMaxMax = -1

                    ' Readings in miles are multiplied by FactorMilesKm so that km and mile rows
                    ' are compared on one scale; km readings keep factor 1.
                    If Zeile.Item(3) = "mi" Then
                        DeltaKilometer = FactorMilesKm
                    Else
                        DeltaKilometer = 1
                    End If

                    ' Only fuel rows with a mileage above 0 take part. Because the loop stops at
                    ' the first higher reading, the fuel rows are expected to be ordered by
                    ' mileage among themselves.
                    For Index = 0 To TableExpenses.Rows.Count - 1

                        If (TableExpenses.Rows(Index).Item(0) = "Tanken" Or TableExpenses.Rows(Index).Item(0) = "Fuel") And TableExpenses.Rows(Index).Item(2) > 0 Then
                            If TableExpenses.Rows(Index).Item(3) = "mi" Then
                                DeltaKilometerMax = FactorMilesKm
                            Else
                                DeltaKilometerMax = 1
                            End If

                            ' Example: a new reading of 10200 km is compared against fuel rows at
                            ' 10000 and 10500 km. The 10000 row sets IndexH, and the 10500 row
                            ' sets HtIdxMaxMax and ends the loop.
                            If Zeile(2) * DeltaKilometer < TableExpenses.Rows(Index).Item(2) * DeltaKilometerMax Then
                                'gefunden; Tageskilometerstand VOR dem im Datensatz
                                HtIdxMaxMax = Index
                                ' Verwerfen ends up reflecting the last row compared: it is True
                                ' when that row's unit differed from the new row's. It only
                                ' extends the warning text.
                                If DeltaKilometer <> DeltaKilometerMax Then Verwerfen = True
                                Exit For
                            Else
                                IndexH = Index
                                If DeltaKilometer <> DeltaKilometerMax Then
                                    'km und Meilen gemischt
                                    Verwerfen = True
                                Else
                                    Verwerfen = False
                                End If
                            End If

                        End If

                    Next


                    ' A lower-reading neighbour dated after the new entry is a conflict, because
                    ' the new date would put a higher reading before a lower one. That neighbour's
                    ' date is taken as the correction.
                    If IndexH > -1 Then

                        If (TableExpenses.Rows(IndexH).Item(0) = "Tanken" Or TableExpenses.Rows(IndexH).Item(0) = "Fuel") And TableExpenses.Rows(IndexH).Item(2) > 0 Then
                            If CDate(Zeile(1)) < CDate(TableExpenses.Rows(IndexH).Item(1)) Then
                                SearchForEgalDM = False
                                TankDatum = CDate(TableExpenses.Rows(IndexH).Item(1))
                            End If
                        End If
                    End If

                    ' Likewise, a higher-reading neighbour dated before the new entry is a
                    ' conflict. It is checked second, so its date overrides the one from the lower
                    ' neighbour when both conflict.
                    If HtIdxMaxMax > -1 Then

                        If (TableExpenses.Rows(HtIdxMaxMax).Item(0) = "Tanken" Or TableExpenses.Rows(HtIdxMaxMax).Item(0) = "Fuel") And TableExpenses.Rows(HtIdxMaxMax).Item(2) > 0 Then
                            If CDate(Zeile(1)) > CDate(TableExpenses.Rows(HtIdxMaxMax).Item(1)) Then
                                SearchForEgalDM = False
                                TankDatum = CDate(TableExpenses.Rows(HtIdxMaxMax).Item(1))
                            End If
                        End If
                    End If

                    ' Example: rows at 10000 km (earlier) and 10500 km (later). A new 10200 km
                    ' entry dated after the 10500 row conflicts, and its date becomes that row's
                    ' date once the user confirms.
                    If SearchForEgalDM = False Then
                        If ShowWarning = True Then

                            Select Case MainOptions.Language
                                Case "Deutsch"
                                    Message = "Das von Ihnen eingegebene Datum passt nicht zum Tachometerstand. Das Datum wird automatisch auf das letzte Tankdatum korrigiert!"
                                    If Verwerfen = True Then
                                        Message = Message & " Die Diskrepanz kann mӧglichgerweise daran liegen, dass in Ihren Daten sowohl 'km' als auch 'mi' für den Tachostand enthalten sind."
                                    End If
                                Case "English"
                                    Message = "The date you entered does not fit the mileage. The date will automatically be corrected to the last fueling-date that fits the mileage!"
                                    If Verwerfen = True Then
                                        Message = Message & " This discrepancy is possibly due to the fact that your data contains both, 'km' as well as 'mi' for the mileage."
                                    End If
                                Case Else
                                    Message = "Das von Ihnen eingegebene Datum passt nicht zum Tachometerstand. Das Datum wird automatisch auf das letzte Tankdatum korrigiert!"
                                    If Verwerfen = True Then
                                        Message = Message & " Die Diskrepanz kann mӧglichgerweise daran liegen, dass in Ihren Daten sowohl 'km' als auch 'mi' für den Tachostand enthalten sind."
                                    End If
                            End Select

                            ' OK accepts the correction and Cancel aborts the insert. When
                            ' ShowWarning is False, the correction is applied without asking.
                            Result = MsgBox(Message, MsgBoxStyle.OkCancel, MsgTitle)

                        Else
                            Result = MsgBoxResult.Ok
                        End If

                        If Result = MsgBoxResult.Cancel Then
                            Fehler = True
                            SelZeile = -1
                            Exit Sub
                        Else
                            ' Zeile is a DataRow, so changing its date here changes the row object
                            ' the caller holds.
                            Zeile(1) = TankDatum
                        End If
                    End If

                    ' The date search starts just after the lower neighbour, or at the first row
                    ' when there is none.
                    If IndexH = -1 Then
                        IndexH = 0
                    Else
                        IndexH = IndexH + 1
                    End If

                    ' With no higher neighbour, the search runs to the last row.
                    If HtIdxMaxMax = -1 Then
                        HtIdxMaxMax = TableExpenses.Rows.Count - 1
                    End If

                    'Suchbereich für Datum festlegen
                    If HtIdxMaxMax >= IndexH Then
                        'Suche nach Datum in dem festgelegten Bereich
                        For Index = IndexH To HtIdxMaxMax

                            ' The first row in the range dated on or after the possibly corrected
                            ' date is where the new row goes, so it lands before rows of the same
                            ' date. When no row qualifies, SelZeile stays -1.
                            If CDate(Zeile(1)) <= CDate(TableExpenses.Rows(Index).Item(1)) Then
                                'gefunden; Kilometerstand VOR dem im Datensatz
                                SelZeile = Index
                                Exit For
                            End If

                        Next
                    End If

                    'Angabe ist kein Tanken
                Else


                    ' Non-fuel rows, and fuel rows without a mileage, are placed purely by date.
                    ' They go before the first row with a strictly later date, so they follow
                    ' existing rows of the same date.
                    For Index = 0 To TableExpenses.Rows.Count - 1

                        If CDate(Zeile(1)) < CDate(TableExpenses.Rows(Index).Item(1)) Then
                            SelZeile = Index
                            Exit For
                        End If

                    Next

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the insertion point in TableDriverLog: the first row whose start ("date | time" in
    ''' column 0) is later than the new row's start, or -1 to append. It then checks that the
    ''' odometer values fit between the neighbours, reading column 3 as an entry's starting value
    ''' and column 5 as its ending value. When they do not fit it sets Fehler, with an optional
    ''' message; SelZeile is returned either way.
    ''' </summary>
    Public Sub SelZeile_Einfuegen_Fahrtenbuch(ByRef SelZeile As Integer, ByRef Zeile As DataRow, ByRef Fehler As Boolean, ByVal ShowWarning As Boolean)

        'Ermittelt die Rangfolge des Datums einer neuen Eingabe im Vergleich zu den vorhandenen Daten.

        Dim Index As Integer = 0
        Dim DateDatei As Date
        Dim DateField As Date
        Dim TextKey() As String = Nothing
        Dim Message As String

        SelZeile = -1

        Fehler = False

        If TableDriverLog.Rows.Count > 0 Then
            For Index = 0 To TableDriverLog.Rows.Count - 1

                ' Column 0 holds date and time separated by "|". Both parts are trimmed and joined
                ' with a space so CDate reads them as one moment, and each key must contain the
                ' "|" so that TextKey(1) exists.
                TextKey = Split(TableDriverLog.Rows(Index).Item(0), "|", , CompareMethod.Binary)
                DateField = CDate(Trim(TextKey(0)) & " " & Trim(TextKey(1)))
                TextKey = Split(Zeile(0), "|", , CompareMethod.Binary)
                DateDatei = CDate(Trim(TextKey(0)) & " " & Trim(TextKey(1)))

                ' The test is strictly later, so an entry with the same start goes after the
                ' existing ones.
                If DateField > DateDatei Then
                    SelZeile = Index
                    Exit For
                End If

            Next

            'Ungeeignete Daten (Tachometerstand passt nicht zum Datum) herausfiltern
            'Dieser kann entweder vor den Daten der vorhandenen Einträge liegen
            If SelZeile = -1 Then
                ' When appending, the new starting value must not be below the last row's ending
                ' value.
                If CInt(Zeile(3)) < CInt(TableDriverLog.Rows(TableDriverLog.Rows.Count - 1).Item(5)) Then
                    Fehler = True
                End If
            ElseIf SelZeile = 0 Then
                ' When inserting first, the new ending value must not exceed the first row's
                ' starting value.
                If CInt(Zeile(5)) > CInt(TableDriverLog.Rows(0).Item(3)) Then
                    Fehler = True
                End If
            Else
                ' When inserting in the middle, both neighbours apply. Example: the previous trip
                ' ends at 12000 and the next starts at 12500. A trip from 12100 to 12400 passes,
                ' while one starting at 11900 or ending at 12600 sets Fehler.
                If CInt(Zeile(5)) > CInt(TableDriverLog.Rows(SelZeile).Item(3)) Or CInt(Zeile(3)) < CInt(TableDriverLog.Rows(SelZeile - 1).Item(5)) Then
                    Fehler = True
                End If
            End If

            ' This method only reports the mismatch through Fehler and the optional message; it
            ' does not reject or alter the row.
            If Fehler = True Then

                If ShowWarning = True Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            MsgBox("Der Tachometerstand passt nicht zum Datum. Bitte korrigieren Sie den Eintrag manuell!", MsgBoxStyle.OkOnly, MsgTitle)
                        Case "English"
                            MsgBox("The mileage does not correspond to the date. Please revise the entry manually!", MsgBoxStyle.OkOnly, MsgTitle)
                        Case Else
                            MsgBox("Der Tachometerstand passt nicht zum Datum. Bitte korrigieren Sie den Eintrag manuell!", MsgBoxStyle.OkOnly, MsgTitle)
                    End Select
                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Determines the period chosen in cmbPeriod: 0 the month and 1 the year of the main window's
    ''' date, 2 all dates in column 1 of Table, 3 user defined (asked only when AskUser is True).
    ''' No selection (-1), or no data, leaves the dates as they are.
    ''' </summary>
    Public Sub Determine_StartEndDates(ByRef StartDate As Date, ByRef EndDate As Date, ByVal Table As DataTable, ByVal cmbPeriod As ComboBox, ByVal AskUser As Boolean)
        Dim Index As Integer

        Select Case cmbPeriod.SelectedIndex
            Case 0, 1
                Determine_StartEndDates_MonthYear(StartDate, EndDate, FormMain.dtpDate.Value, cmbPeriod.SelectedIndex)
            Case 2
                If Not IsNothing(Table) Then
                    For Index = 0 To Table.Rows.Count - 1
                        ' The first row seeds both dates regardless of their incoming values, and
                        ' later rows only widen the span. .Date drops the time so the range covers
                        ' whole days.
                        If Index = 0 Or CDate(Table.Rows(Index).Item(1)).Date < StartDate Then StartDate = CDate(Table.Rows(Index).Item(1)).Date
                        If Index = 0 Or CDate(Table.Rows(Index).Item(1)).Date > EndDate Then EndDate = CDate(Table.Rows(Index).Item(1)).Date
                    Next
                End If
            Case 3
                If AskUser = True Then Determine_StartEndDates_UserDefined(StartDate, EndDate)
        End Select
    End Sub

    ''' <summary>
    ''' As Determine_StartEndDates, for the driver's log: the month or year of its start date picker,
    ''' and for all data the earliest start and the latest end of TableDriverLog ("date | time").
    ''' </summary>
    Public Sub Determine_StartEndDates_DriverLog(ByRef StartDate As Date, ByRef EndDate As Date, ByVal cmbPeriod As ComboBox, ByVal AskUser As Boolean)
        Dim Index As Integer
        Dim DateStart As Date
        Dim DateEnd As Date

        Select Case cmbPeriod.SelectedIndex
            Case 0, 1
                Determine_StartEndDates_MonthYear(StartDate, EndDate, FormDriverLog.dtpDLStart.Value, cmbPeriod.SelectedIndex)
            Case 2
                If Not IsNothing(TableDriverLog) Then
                    For Index = 0 To TableDriverLog.Rows.Count - 1
                        ' Only the date part before "|" is parsed, for both the start (column 0)
                        ' and the end (column 1), so the span covers whole days.
                        DateStart = CDate(Trim(Split(TableDriverLog.Rows(Index).Item(0), "|")(0)))
                        DateEnd = CDate(Trim(Split(TableDriverLog.Rows(Index).Item(1), "|")(0)))
                        If Index = 0 Or DateStart < StartDate Then StartDate = DateStart
                        If Index = 0 Or DateEnd > EndDate Then EndDate = DateEnd
                    Next
                End If
            Case 3
                If AskUser = True Then Determine_StartEndDates_UserDefined(StartDate, EndDate)
        End Select
    End Sub

    'Monat (Period 0) oder Jahr (Period 1) des gewählten Datums
    Private Sub Determine_StartEndDates_MonthYear(ByRef StartDate As Date, ByRef EndDate As Date, ByVal SelDate As Date, ByVal Period As Integer)
        ' The month case builds the 1st of the selected month, adds a month and steps back a day.
        ' Example: a day in February of a leap year gives the 1st through the 29th. Building the
        ' dates from year, month and day drops the time of day.
        If Period = 0 Then
            StartDate = New Date(SelDate.Year, SelDate.Month, 1)
            EndDate = StartDate.AddMonths(1).AddDays(-1)
        Else
            ' Any Period other than 0 is treated as the whole calendar year.
            StartDate = New Date(SelDate.Year, 1, 1)
            EndDate = New Date(SelDate.Year, 12, 31)
        End If
    End Sub

    'Benutzerdefinierter Zeitraum; Abbrechen lässt die Daten unverändert
    Private Sub Determine_StartEndDates_UserDefined(ByRef StartDate As Date, ByRef EndDate As Date)
        ' The dialog is seeded with the current dates. Whatever its properties hold after it
        ' closes is read back with CDate and truncated to the day, so the result never carries a
        ' time.
        Dim FormStartEndDate As New frmMiscStartEndDate

        FormStartEndDate.ItemStartDate = StartDate
        FormStartEndDate.ItemEndDate = EndDate
        FormStartEndDate.ShowDialog()
        StartDate = CDate(FormStartEndDate.ItemStartDate).Date
        EndDate = CDate(FormStartEndDate.ItemEndDate).Date
    End Sub

    ''' <summary>
    ''' Builds the driver's-log view for a date range: a new table with the same column captions as
    ''' TableDriverLog, all added as text columns. It copies in every trip whose date span touches
    ''' StartDate..EndDate. When TableDriverLog is Nothing, TableView is left as the caller passed
    ''' it.
    ''' </summary>
    Public Sub Determine_TableViewDriverLog(ByRef TableView As DataTable, ByVal StartDate As Date, ByVal EndDate As Date)
        'erszeugt die Tabelle, auf die der Benutzer zugreifen kann
        'Als Ausgangsdaten dient Class-Variable TableDriverLog
        'Ergebnis: Tabelle 


        Dim Index As Integer = 0
        Dim NewRow As DataRow = Nothing
        Dim Date_DateField As Date
        Dim Date_EndField As Date
        Dim TextKey() As String = Nothing

        NewRow = Nothing

        If Not IsNothing(TableDriverLog) Then

            TableView = New DataTable

            If TableDriverLog.Columns.Count > 0 Then
                For Index = 0 To TableDriverLog.Columns.Count - 1
                    TableView.Columns.Add(TableDriverLog.Columns(Index).Caption)
                Next

                For Index = 0 To TableDriverLog.Rows.Count - 1
                    TextKey = Split(TableDriverLog.Rows(Index).Item(0), "|", , CompareMethod.Binary)
                    ' Only the date before "|" is used for both start and end, so the time of day
                    ' plays no part in the filter.
                    Date_DateField = CDate(Trim(TextKey(0)))

                    TextKey = Split(TableDriverLog.Rows(Index).Item(1), "|", , CompareMethod.Binary)
                    Date_EndField = CDate(Trim(TextKey(0)))


                    ' Together the three cases take every trip that overlaps the range: one lying
                    ' wholly inside it, one starting inside and ending after it, and one starting
                    ' before it and ending on or after StartDate, which also covers trips spanning
                    ' the whole range. Example: with a one-month range, a trip from the last day
                    ' of the previous month to the first day of this month is kept by the third
                    ' case.
                    If (Date_DateField >= StartDate And Date_EndField <= EndDate) Or (Date_DateField >= StartDate And Date_EndField > EndDate And Date_DateField <= EndDate) Or (Date_DateField < StartDate And Date_EndField >= StartDate) Then


                        NewRow = TableView.NewRow

                        ' Ten columns are copied by position, so TableDriverLog must have at least
                        ' ten.
                        NewRow(0) = TableDriverLog.Rows(Index).Item(0)
                        NewRow(1) = TableDriverLog.Rows(Index).Item(1)
                        NewRow(2) = TableDriverLog.Rows(Index).Item(2)
                        NewRow(3) = TableDriverLog.Rows(Index).Item(3)
                        NewRow(4) = TableDriverLog.Rows(Index).Item(4)
                        NewRow(5) = TableDriverLog.Rows(Index).Item(5)
                        NewRow(6) = TableDriverLog.Rows(Index).Item(6)
                        NewRow(7) = TableDriverLog.Rows(Index).Item(7)
                        NewRow(8) = TableDriverLog.Rows(Index).Item(8)
                        NewRow(9) = TableDriverLog.Rows(Index).Item(9)

                        TableView.Rows.Add(NewRow)

                    End If

                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the five-column display table for the main window from TableExpenses, keeping rows
    ''' whose date lies in StartDate..Enddate inclusive. Headers follow MainOptions.Language. Fuel
    ''' rows get their mileage and fuel amount folded into the remarks column, in the form
    ''' Convert_TableRowView_To_TableRowExpenses parses back.
    ''' </summary>
    Public Sub Determine_TableViewMain(ByRef TableView As DataTable, ByVal StartDate As Date, ByVal Enddate As Date)
        'erszeugt die Tabelle, auf die der Benutzer zugreifen kann
        'Als Ausgangsdaten dient Class-Variable TableExpenses
        'Ergebnis: Tabelle 

        Dim Index As Integer = 0
        Dim NewRow As DataRow = Nothing
        Dim Zusatz As String
        Dim Verbrauch As String

        TableView = New DataTable

        Select Case MainOptions.Language
            Case "Deutsch"
                TableView.Columns.Add("Kategorie")
                TableView.Columns.Add("Datum")
                TableView.Columns.Add("Bemerkungen")
                TableView.Columns.Add("Betrag")
                TableView.Columns.Add("Wӓhrung")
            Case "English"
                TableView.Columns.Add("Category")
                TableView.Columns.Add("Date")
                TableView.Columns.Add("Remarks")
                TableView.Columns.Add("Amount")
                TableView.Columns.Add("Currency")
            Case Else
                TableView.Columns.Add("Kategorie")
                TableView.Columns.Add("Datum")
                TableView.Columns.Add("Bemerkungen")
                TableView.Columns.Add("Betrag")
                TableView.Columns.Add("Wӓhrung")
        End Select


        ' Date and Amount are typed columns; the other three stay text.
        TableView.Columns(1).DataType = GetType(System.DateTime)
        TableView.Columns(3).DataType = GetType(Single)

        If IsNothing(TableExpenses) = False Then
            If TableExpenses.Rows.Count > 0 Then

                Try
                    For Index = 0 To TableExpenses.Rows.Count - 1
                        'Test ob ausgewähltes Jahr und Quartal übereinstimmen
                        If TableExpenses.Rows(Index).Item(1) >= StartDate And TableExpenses.Rows(Index).Item(1) <= Enddate Then

                            NewRow = TableView.NewRow
                            NewRow(0) = TableExpenses.Rows(Index).Item(0)
                            NewRow(1) = TableExpenses.Rows(Index).Item(1)

                            If TableExpenses.Rows(Index).Item(0) = "Tanken" Or TableExpenses.Rows(Index).Item(0) = "Fuel" Then


                                ' A mileage of 0 or a fuel amount of 0.0 means the value was not
                                ' entered, and it is left out of the remarks.
                                If TableExpenses.Rows(Index).Item(2) <> 0 Then
                                    Zusatz = CStr(TableExpenses.Rows(Index).Item(2))
                                Else
                                    Zusatz = ""
                                End If

                                If TableExpenses.Rows(Index).Item(4) <> 0.0 Then
                                    Verbrauch = CStr(TableExpenses.Rows(Index).Item(4))
                                Else
                                    Verbrauch = ""
                                End If

                                ' Example: mileage 10600 "km" and amount 45 "l" give "10600 km (45
                                ' l)". Only the mileage gives "10600 km", only the amount gives
                                ' "45 l", and neither gives an empty remark.
                                If Zusatz <> "" And Verbrauch <> "" Then
                                    NewRow(2) = Zusatz & " " & TableExpenses.Rows(Index).Item(3) & " (" & Verbrauch & " " & TableExpenses.Rows(Index).Item(5) & ")"
                                ElseIf Zusatz <> "" And Verbrauch = "" Then
                                    NewRow(2) = Zusatz & " " & TableExpenses.Rows(Index).Item(3)
                                ElseIf Zusatz = "" And Verbrauch <> "" Then
                                    NewRow(2) = Verbrauch & " " & TableExpenses.Rows(Index).Item(5)
                                Else
                                    NewRow(2) = ""
                                End If
                            Else
                                ' Non-fuel rows show their notes column as remarks.
                                NewRow(2) = TableExpenses.Rows(Index).Item(7)
                            End If

                            ' Column 8 holds the amount and column 9 the currency name. The typed
                            ' Amount column converts the stored value to Single, and a value that
                            ' cannot be converted raises an exception that ends the copy.
                            NewRow(3) = TableExpenses.Rows(Index).Item(8)
                            NewRow(4) = TableExpenses.Rows(Index).Item(9)
                            TableView.Rows.Add(NewRow)
                        End If
                    Next
                Catch ex As Exception
                    ' Any error is shown to the user instead of being passed on; TableView keeps
                    ' the rows added before it.
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the rows of TableExp dated within StartDate..EndDate into a new ten-column table with
    ''' English headers and typed columns (date, integer mileage, single fuel amount, boolean full
    ''' flag, single amount). Later calculations therefore work with values instead of text. An
    ''' empty or Nothing TableExp gives an empty table with its columns in place.
    ''' </summary>
    Public Sub Determine_TableShowGraphExpenses(ByRef TableShowGraph As DataTable, ByVal TableExp As DataTable, ByVal StartDate As Date, ByVal EndDate As Date)
        'erszeugt die Tabelle, auf die der Benutzer zugreifen kann
        'Als Ausgangsdaten dient die Tabelle TableExp
        'Ergebnis: Tabelle 

        Dim Index As Integer = 0
        Dim NewRow As DataRow = Nothing

        TableShowGraph = New DataTable

        TableShowGraph.Columns.Add("Category")
        TableShowGraph.Columns.Add("Date")
        TableShowGraph.Columns.Add("Mileage")
        TableShowGraph.Columns.Add("Mileage_Unit")
        TableShowGraph.Columns.Add("FuelAmount")
        TableShowGraph.Columns.Add("FuelAmount_Unit")
        TableShowGraph.Columns.Add("Full")
        TableShowGraph.Columns.Add("Notes")
        TableShowGraph.Columns.Add("Amount")
        TableShowGraph.Columns.Add("Currency")

        ' The types are set before any rows exist. Values copied in below are converted to these
        ' types, and a value that cannot be converted raises an exception.
        TableShowGraph.Columns(1).DataType = GetType(System.DateTime)
        TableShowGraph.Columns(2).DataType = GetType(System.Int32)
        TableShowGraph.Columns(4).DataType = GetType(System.Single)
        TableShowGraph.Columns(6).DataType = GetType(System.Boolean)
        TableShowGraph.Columns(8).DataType = GetType(System.Single)

        If Not IsNothing(TableExp) Then
            If TableExp.Rows.Count > 0 Then

                For Index = 0 To TableExp.Rows.Count - 1

                    If CDate(TableExp.Rows(Index).Item(1)) >= StartDate And CDate(TableExp.Rows(Index).Item(1)) <= EndDate Then

                        NewRow = TableShowGraph.NewRow

                        NewRow(0) = TableExp.Rows(Index).Item(0)
                        NewRow(1) = TableExp.Rows(Index).Item(1)
                        NewRow(2) = TableExp.Rows(Index).Item(2)
                        NewRow(3) = TableExp.Rows(Index).Item(3)
                        NewRow(4) = TableExp.Rows(Index).Item(4)
                        NewRow(5) = TableExp.Rows(Index).Item(5)
                        NewRow(6) = TableExp.Rows(Index).Item(6)
                        NewRow(7) = TableExp.Rows(Index).Item(7)
                        NewRow(8) = TableExp.Rows(Index).Item(8)
                        NewRow(9) = TableExp.Rows(Index).Item(9)

                        TableShowGraph.Rows.Add(NewRow)

                    End If

                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sums the amounts of each category in TableShowData after converting them to the default
    ''' currency, and returns the totals in TableCategSum sorted highest first. Column 8 is read as
    ''' amount and column 9 as currency, which is the ten-column layout of
    ''' Determine_TableShowGraphExpenses. A category containing any row with an unknown currency
    ''' gets the total -1.
    ''' </summary>
    Public Sub Determine_TableCategorySum(ByRef TableCategSum As DataTable, ByVal TableShowData As DataTable)

        'Summe pro Kategorie ermittelt und diese Summen gespeichert
        'Verwendet: TableShowData als Eingabe-Daten
        'Ergebnis:
        'Tabelle TableCategSum enthält die Summen pro Kategorie, absteigend sortiert

        Dim Summeneu As New DataTable
        Dim Summenneu_NewRow As DataRow = Nothing
        Dim Index As Integer
        Dim IndexH As Integer
        Dim Gesamtsumme As Single = 0
        Dim Typ As String = ""
        Dim CategorieNummer As Integer = -1

        Summeneu.Columns.Add("CategoryName")
        Summeneu.Columns.Add("Total")
        Summeneu.Columns.Add("Currency")

        Summeneu.Columns(1).DataType = GetType(System.Single)

        TableCategSum = New DataTable

        Select Case MainOptions.Language
            Case "Deutsch"
                TableCategSum.Columns.Add("Kategorie")
                TableCategSum.Columns.Add("Summe")
                TableCategSum.Columns.Add("Wӓhrung")
            Case "English"
                TableCategSum.Columns.Add("Category")
                TableCategSum.Columns.Add("Total")
                TableCategSum.Columns.Add("Currency")
            Case Else
                TableCategSum.Columns.Add("Kategorie")
                TableCategSum.Columns.Add("Summe")
                TableCategSum.Columns.Add("Wӓhrung")
        End Select

        TableCategSum.Columns(1).DataType = GetType(System.Single)

        If IsNothing(TableShowData) = False Then

            'Summen ermitteln und hinzufügen
            If TableShowData.Rows.Count > 0 Then
                For Index = 0 To TableShowData.Rows.Count - 1

                    ' Rows with an empty category are skipped.
                    Typ = CStr(TableShowData.Rows(Index).Item(0))
                    CategorieNummer = -1

                    If Typ <> "" Then

                        ' Summeneu is searched row by row for the category. It keeps categories in
                        ' order of first appearance until the sort below.
                        If Summeneu.Rows.Count > 0 Then
                            For IndexH = 0 To Summeneu.Rows.Count - 1
                                If Summeneu.Rows(IndexH).Item(0) = Typ Then
                                    CategorieNummer = IndexH
                                    Exit For
                                End If
                            Next
                        End If

                        If CategorieNummer > -1 Then

                            ' Once a total is -1 it stays -1, because this guard stops later rows
                            ' from adding to it.
                            If Summeneu.Rows(CategorieNummer).Item(1) > -1 Then
                                ' Factor_Currency returns 0 for an unknown currency, which marks
                                ' the whole category as -1.
                                If Factor_Currency(CStr(TableShowData.Rows(Index)(9))) > 0 Then
                                    Summeneu.Rows(CategorieNummer).Item(1) = Summeneu.Rows(CategorieNummer).Item(1) + (CSng(TableShowData.Rows(Index)(8)) * Factor_Currency(CStr(TableShowData.Rows(Index)(9))))
                                Else
                                    Summeneu.Rows(CategorieNummer).Item(1) = -1
                                End If
                            End If

                        Else

                            Summenneu_NewRow = Summeneu.NewRow()
                            Summenneu_NewRow(0) = Typ
                            Summenneu_NewRow(1) = 0.0

                            ' Example: the first row of a category with amount 20 and factor 1.5
                            ' starts its total at 30; an unknown currency starts it at -1.
                            If Factor_Currency(CStr(TableShowData.Rows(Index)(9))) > 0 Then
                                Summenneu_NewRow(1) = CSng(TableShowData.Rows(Index)(8)) * Factor_Currency(CStr(TableShowData.Rows(Index)(9)))
                            Else
                                Summenneu_NewRow(1) = -1.0
                            End If

                            ' All totals are now in the default currency, so its name is stored
                            ' for every category.
                            Summenneu_NewRow(2) = MainOptions.DefCurr.Name
                            Summeneu.Rows.Add(Summenneu_NewRow)

                        End If

                    End If

                Next

                'Erneuter schleifendurchlauf aufgrund soriterung
                If Summeneu.Rows.Count > 0 Then
                    ' Insertion sort into TableCategSum: each total is placed before the first
                    ' existing row with a smaller total, or added at the end. Equal totals
                    ' therefore keep their first-seen order, and -1 totals sink to the bottom.
                    For Index = 0 To Summeneu.Rows.Count - 1
                        'Referenz von Tabelle setzten
                        Summenneu_NewRow = TableCategSum.NewRow

                        Summenneu_NewRow(0) = Summeneu.Rows(Index).Item(0)
                        Summenneu_NewRow(1) = Summeneu.Rows(Index).Item(1)
                        Summenneu_NewRow(2) = Summeneu.Rows(Index).Item(2)

                        If TableCategSum.Rows.Count > 0 Then
                            ' The loop runs one past the last row; that extra step means no
                            ' smaller total was found, and the row is appended. The upper bound is
                            ' evaluated once, so the append does not extend the loop.
                            For IndexH = 0 To TableCategSum.Rows.Count
                                If IndexH = TableCategSum.Rows.Count Then
                                    TableCategSum.Rows.Add(Summenneu_NewRow)
                                ElseIf Summenneu_NewRow(1) > TableCategSum.Rows(IndexH).Item(1) Then
                                    TableCategSum.Rows.InsertAt(Summenneu_NewRow, IndexH)
                                    Exit For
                                End If
                            Next
                        Else
                            TableCategSum.Rows.Add(Summenneu_NewRow)
                        End If

                    Next
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns the height needed to print one table row. For each column it simulates the word wrap
    ''' that Drucken_Zeile performs and counts the extra lines, and the tallest column decides. One
    ''' line is the height of "XX" in Font times 1.2. Example: with a line height of 14 and a column
    ''' needing three lines, 14 × 3 × 1.2 = 50.4 is returned as 50. Daten and SpaltenBreite must
    ''' share their indexes.
    ''' </summary>
    Public Function Drucken_ZeilenHoehe_Ermitteln(ByVal SpaltenBreite() As Single, ByVal Daten() As String, ByVal Font As Font, ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer


        'Berechnet die Zeilenhöhe, durch Prüfung der Anzahl der erforderlichen Druckzeilen, denen eine Druckdatei bedarf.
        'Die Spaltenbreite (Array SpaltenBreite()) wird dabei berücksichtigt.

        Dim ZeilenNummer As Integer
        Dim SpaltenNummer As Integer
        Dim Position As Integer
        Dim Zusatzzeilen As Integer
        Dim Wort As String
        ' The single-line height is the minimum, so a row of empty cells still gets one line.
        Dim ZeilenHoehe As Single = CSng((e.Graphics.MeasureString("XX", Font)).Height * 1.2)
        Dim LastSpacePos As Integer


        'mehrzeilige Eintragungen berücksichtigen
        For SpaltenNummer = 0 To UBound(Daten)

            Position = 1
            Zusatzzeilen = 0
            Wort = ""
            LastSpacePos = 0

            ' Position runs from 1 to the text length, visiting each character once, so an empty
            ' cell adds no lines.
            While Position <> Len(Daten(SpaltenNummer)) + 1

                'Position der letzten Leerstelle bzw. des letzten Bindestrichs merken
                If Mid(Daten(SpaltenNummer), Position, 1) = " " Or Mid(Daten(SpaltenNummer), Position, 1) = "-" Then
                    ' LastSpacePos is the position the break character will take in Wort once it
                    ' is appended, so everything up to and including it stays on the current line.
                    LastSpacePos = Len(Wort) + 1
                End If

                If Wort = "" Then
                    Wort = Mid(Daten(SpaltenNummer), Position, 1)
                Else
                    Wort = Wort & Mid(Daten(SpaltenNummer), Position, 1)
                End If

                'Neue Zeile, falls Vorgabezeichen "vbCrLf" (Windowszeilenumbruch) der Spalte
                If Mid(Daten(SpaltenNummer), Position, 2) = vbCrLf Then
                    ' A CR LF pair starts a new line. Wort is reset when the CR is seen, and the
                    ' LF then becomes the first character of the next line's text.
                    Zusatzzeilen = Zusatzzeilen + 1
                    Wort = ""
                    LastSpacePos = 0
                End If


                'Neue Zeile, falls zulässige Zeilenlänge erreicht wurde
                If e.Graphics.MeasureString(Wort, Font).Width >= SpaltenBreite(SpaltenNummer) Then

                    'See if we know the last position of a space or dash inside the
                    'accumulated word.
                    If LastSpacePos > 0 Then

                        'We just reset the word to the part after the last space or dash
                        Wort = Mid(Wort, LastSpacePos + 1)
                        'Now we need to reset the space-position
                        LastSpacePos = 0
                    Else
                        Wort = ""
                    End If

                    ' Every width overflow counts one extra line, whether the break fell at a
                    ' space or dash or had to split a word.
                    Zusatzzeilen = Zusatzzeilen + 1

                End If

                Position = Position + 1

            End While

            'Neudefinition der Zeilenhöhe in Abhängigkeit von Spaltenhöhe/Anzahl der Zeilen
            If (e.Graphics.MeasureString("XX", Font)).Height * (1 + Zusatzzeilen) * 1.2 > ZeilenHoehe Then
                ' The tallest column wins, so ZeilenHoehe never shrinks below a value set by an
                ' earlier column.
                ZeilenHoehe = (e.Graphics.MeasureString("XX", Font)).Height * (1 + Zusatzzeilen) * 1.2
            End If

        Next SpaltenNummer

        ' CInt rounds the height to the nearest whole unit, with halves going to the even number.
        Return CInt(ZeilenHoehe)

    End Function

    ''' <summary>
    ''' Prints one table row at X_Start, Y_Start. Each cell gets an optional gray fill and a black
    ''' border of its column width and the row height from Drucken_ZeilenHoehe_Ermitteln, then its
    ''' text. Numeric text that fits is right-aligned; other text is wrapped at the last space or
    ''' dash and drawn line by line from the cell's top. Y_Start is ByRef and advances by the row
    ''' height, so consecutive calls stack rows.
    ''' </summary>
    Public Sub Drucken_Zeile(ByVal X_Start As Single, ByRef Y_Start As Single, ByVal Font As Font, ByVal Daten() As String, ByVal SpaltenBreite() As Single, ByVal Shaded As Boolean, ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        'mit Hilfe der Variablen Zeile/X_Start, der SpaltenBreite() und in Abhängigkeit von MultiColumn wird 
        'der Text der Druckdatei in die entsprechenden Zeilen, falls erforderlich, gespalten und an den richtigen 
        'Stellen (x_Start bei TwoColumn) gedruckt.
        'Es erfolgt zudem eine Schattierung der Zeilen, docm bei TowColumns nur jede 2.te Zeile, denn sonst werden 
        'die Zeilen der rechten Spalte nicht markiert!

        Dim SpaltenNummer As Integer
        Dim Position As Integer
        Dim LastSpacePos As Integer
        Dim AktuellesWort As String
        Dim Druckzeile As String
        Dim ZeilenNummer As Integer
        Dim X_Start_MHL As Single = 0
        Dim ShadeBrush As New SolidBrush(Color.Gray)
        Dim TextBrush As New SolidBrush(Color.Black)
        Dim BorderPen As New Pen(Color.Black)
        Dim ZeilenHoehe As Single
        Dim TextSize As SizeF
        Dim DataString As String

        ' The height is computed first so every cell of the row shares it and the borders line up.
        ZeilenHoehe = Drucken_ZeilenHoehe_Ermitteln(SpaltenBreite, Daten, Font, sender, e)

        'Druck Text
        For SpaltenNummer = 0 To UBound(Daten)

            If Shaded = True Then
                ' The fill is drawn before the border and the text so it does not cover them.
                e.Graphics.FillRectangle(ShadeBrush, X_Start + X_Start_MHL, Y_Start, SpaltenBreite(SpaltenNummer), ZeilenHoehe)
            End If

            e.Graphics.DrawRectangle(BorderPen, X_Start + X_Start_MHL, Y_Start, SpaltenBreite(SpaltenNummer), ZeilenHoehe)


            ' IsNumeric decides right alignment, so numbers such as "12.50" line up on their right
            ' edge. Text, and numbers too wide for the column, go through the wrapping below.
            If IsNumeric(Daten(SpaltenNummer)) And e.Graphics.MeasureString(Daten(SpaltenNummer), Font).Width < SpaltenBreite(SpaltenNummer) Then

                'Datenstring rechtsbündig drucken
                DataString = Daten(SpaltenNummer)
                ' The x position is the cell's right edge minus the measured text width.
                e.Graphics.DrawString(DataString, Font, TextBrush, X_Start + X_Start_MHL + SpaltenBreite(SpaltenNummer) - e.Graphics.MeasureString(Daten(SpaltenNummer), Font).Width, Y_Start)
            Else
                Position = 1
                Druckzeile = ""
                AktuellesWort = ""
                LastSpacePos = 0
                ZeilenNummer = 0
                Dim LineSpacing As Single = 1.2

                ' Characters are appended one at a time and the growing line is measured after
                ' each, so a break happens as soon as the line reaches the column width.
                While Position <> Len(Daten(SpaltenNummer)) + 1
                    'Nach spätestens jedem Wort in Daten(SpaltenNummer) eine neue Spalte ermitteln
                    If Mid(Daten(SpaltenNummer), Position, 1) = " " Or Mid(Daten(SpaltenNummer), Position, 1) = "-" Then
                        'Wenn in der Spalte "leerstellen" vorkommen, die Position der Leerstelle ermitteln
                        LastSpacePos = Len(Druckzeile) + 1
                    End If

                    If Druckzeile = "" Then
                        Druckzeile = Mid(Daten(SpaltenNummer), Position, 1)
                    Else
                        Druckzeile = Druckzeile & Mid(Daten(SpaltenNummer), Position, 1)
                    End If

                    ' Example: a column fits about nine characters and the text is "fill up tank".
                    ' The spaces set LastSpacePos to 5 and then 8. When "fill up ta" overflows,
                    ' "fill up " is printed and "ta" carries on as the next line, which ends as
                    ' "tank".
                    If e.Graphics.MeasureString(Druckzeile, Font).Width >= SpaltenBreite(SpaltenNummer) Then

                        If LastSpacePos > 0 Then
                            AktuellesWort = Mid(Druckzeile, 1, LastSpacePos)
                            Druckzeile = Mid(Druckzeile, LastSpacePos + 1)
                            LastSpacePos = 0
                        Else
                            ' With no break character, the whole accumulated text, including the
                            ' character that made it overflow, is printed as one line.
                            AktuellesWort = Druckzeile
                            Druckzeile = ""
                        End If

                        'Daten(SpaltenNummer)-Spalte druckem
                        e.Graphics.DrawString(AktuellesWort, Font, TextBrush, X_Start + X_Start_MHL, Y_Start + (ZeilenNummer * LineSpacing * e.Graphics.MeasureString("XX", Font).Height))
                        'Update ZeilenNummer, damit nächte Zeile 1 Zeilennummer tiefer ist.
                        ZeilenNummer = ZeilenNummer + 1

                    End If

                    ' Each drawn line moves ZeilenNummer down by 1.2 text heights, the same
                    ' spacing Drucken_ZeilenHoehe_Ermitteln assumed when sizing the row.
                    Position = Position + 1

                End While

                'Restliche Druckzeile drucken
                e.Graphics.DrawString(Druckzeile, Font, TextBrush, X_Start + X_Start_MHL, Y_Start + (ZeilenNummer * LineSpacing * e.Graphics.MeasureString("XX", Font).Height))

            End If

            'X_Start-Position updaten für nächste Spalte
            X_Start_MHL = X_Start_MHL + SpaltenBreite(SpaltenNummer)

        Next SpaltenNummer

        ' The caller's Y_Start moves down by this row's height.
        Y_Start = Y_Start + ZeilenHoehe

        ' The brushes and the pen are created per call and released here.
        ShadeBrush.Dispose()
        TextBrush.Dispose()
        BorderPen.Dispose()

    End Sub

    ''' <summary>
    ''' Turns a stored interval of the form "&lt;count&gt;_&lt;unit&gt;", with unit d, w, m or y,
    ''' into readable text in the current language. Fixed names are checked first, so "7_d" reads as
    ''' weekly and "14_d" as bi-weekly rather than as a number of days. Any other count falls
    ''' through to the generic forms; for example "5_d" gives "every 5 days" in English. Text
    ''' without exactly one "_", or with another unit letter, gives "".
    ''' </summary>
    Public Function TranslateIntervalCarryOver(ByVal Interval As String) As String

        Dim PreInterval() As String = Nothing

        ' The result stays "" unless one of the branches below matches.
        TranslateIntervalCarryOver = ""

        PreInterval = Split(Interval, "_", , CompareMethod.Binary)

        If Not IsNothing(PreInterval) Then
            If UBound(PreInterval) = 1 Then
                If PreInterval(0) = "1" And PreInterval(1) = "d" Then

                    'Translate "daily"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "tӓglich"
                        Case "English"
                            TranslateIntervalCarryOver = "daily"
                        Case Else
                            TranslateIntervalCarryOver = "tӓglich"
                    End Select

                ElseIf PreInterval(0) = "1" And PreInterval(1) = "w" Or PreInterval(0) = "7" And PreInterval(1) = "d" Then

                    'Translate "weekly"
                    Select Case MainOptions.Language
                        ' And binds more tightly than Or in Visual Basic, so the condition of this
                        ' branch reads as "1_w" or "7_d".
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "wӧchentlich"
                        Case "English"
                            TranslateIntervalCarryOver = "weekly"
                        Case Else
                            TranslateIntervalCarryOver = "wӧchentlich"
                    End Select

                ElseIf PreInterval(0) = "2" And PreInterval(1) = "w" Or PreInterval(0) = "14" And PreInterval(1) = "d" Then

                    'Translate "bi-weekly"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "zwei-wӧchentlich"
                        Case "English"
                            TranslateIntervalCarryOver = "bi-weekly"
                        Case Else
                            TranslateIntervalCarryOver = "zwei-wӧchentlich"
                    End Select

                ElseIf PreInterval(0) = "1" And PreInterval(1) = "m" Then

                    'Translate "monthly"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "monatlich"
                        Case "English"
                            TranslateIntervalCarryOver = "monthly"
                        Case Else
                            TranslateIntervalCarryOver = "monatlich"
                    End Select

                ElseIf PreInterval(0) = "3" And PreInterval(1) = "m" Then

                    'Translate "quarterly"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "vierteljӓhrlich"
                        Case "English"
                            TranslateIntervalCarryOver = "quarterly"
                        Case Else
                            TranslateIntervalCarryOver = "vierteljӓhrlich"
                    End Select

                ElseIf PreInterval(0) = "1" And PreInterval(1) = "y" Then

                    'Translate "annual"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "jӓhrlich"
                        Case "English"
                            TranslateIntervalCarryOver = "annual"
                        Case Else
                            TranslateIntervalCarryOver = "jӓhrlich"
                    End Select

                ElseIf PreInterval(1) = "d" Then

                    'Translate "every x days"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Tage"
                        Case "English"
                            TranslateIntervalCarryOver = "every " & PreInterval(0) & " days"
                        Case Else
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Tage"
                    End Select

                ElseIf PreInterval(1) = "w" Then

                    'Translate "every x weeks"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Wochen"
                        Case "English"
                            TranslateIntervalCarryOver = "every " & PreInterval(0) & " weeks"
                        Case Else
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Wochen"
                    End Select

                ElseIf PreInterval(1) = "m" Then

                    'Translate "every x months"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Monate"
                        Case "English"
                            TranslateIntervalCarryOver = "every " & PreInterval(0) & " months"
                        Case Else
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Monate"
                    End Select

                ElseIf PreInterval(1) = "y" Then

                    'Translate "every x years"
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Jahre"
                        Case "English"
                            TranslateIntervalCarryOver = "every " & PreInterval(0) & " years"
                        Case Else
                            TranslateIntervalCarryOver = "alle " & PreInterval(0) & " Jahre"
                    End Select
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Lists the due but not yet booked occurrences of recurring expenses. Each item in
    ''' TableCarryOverItems (category, first date, notes, amount, currency, interval) is stepped
    ''' from its first date by its interval up to today. Every occurrence date without an identical
    ''' row in Table (category, date, notes in column 7, amount in column 8, currency in column 9)
    ''' is added to the new five-column TableCarryOverItemsCurr. Existing rows are never changed.
    ''' </summary>
    Public Sub Determine_CarryOver(ByRef TableCarryOverItemsCurr As DataTable, ByVal TableCarryOverItems As DataTable, ByVal Table As DataTable)
        'GregorianCalendar-Methode notwendig, damit Addierung eines Monats funktioniert
        Dim MyCalendar As New GregorianCalendar
        Dim Index As Integer
        Dim Interval As String() = Nothing
        Dim DateAkt As Date = Nothing
        Dim ExistDeja As Boolean = False
        Dim IndexH As Integer
        Dim RowAdd As DataRow = Nothing

        'Die Tabelle mit den aktuellen Fällen der Mehrjahresrechnung Init.
        TableCarryOverItemsCurr = New DataTable


        Select Case MainOptions.Language
            Case "Deutsch"
                TableCarryOverItemsCurr.Columns.Add("Kategorie")
                TableCarryOverItemsCurr.Columns.Add("Datum")
                TableCarryOverItemsCurr.Columns.Add("Bemerkungen")
                TableCarryOverItemsCurr.Columns.Add("Betrag")
                TableCarryOverItemsCurr.Columns.Add("Wӓhrung")
            Case "English"
                TableCarryOverItemsCurr.Columns.Add("Category")
                TableCarryOverItemsCurr.Columns.Add("Date")
                TableCarryOverItemsCurr.Columns.Add("Notes")
                TableCarryOverItemsCurr.Columns.Add("Amount")
                TableCarryOverItemsCurr.Columns.Add("Currency")
            Case Else
                TableCarryOverItemsCurr.Columns.Add("Kategorie")
                TableCarryOverItemsCurr.Columns.Add("Datum")
                TableCarryOverItemsCurr.Columns.Add("Bemerkungen")
                TableCarryOverItemsCurr.Columns.Add("Betrag")
                TableCarryOverItemsCurr.Columns.Add("Wӓhrung")
        End Select

        ' Both tables must be present and hold rows; with an empty Table nothing is produced at
        ' all.
        If Not IsNothing(TableCarryOverItems) And Not IsNothing(Table) Then
            If TableCarryOverItems.Rows.Count > 0 And Table.Rows.Count > 0 Then

                'Durchlaufen der Mehrjahresrechnungs-Einträge/fälle
                For Index = 0 To TableCarryOverItems.Rows.Count - 1

                    ' Column 5 holds the interval in the "<count>_<unit>" form that
                    ' TranslateIntervalCarryOver reads. Items without exactly one "_" are skipped.
                    Interval = Split(CStr(TableCarryOverItems.Rows.Item(Index).Item(5)), "_", , CompareMethod.Binary)

                    If IsNothing(Interval) = False Then

                        'Nur weitergehen, wenn Parameter gültigen Intervall beschreiben
                        If UBound(Interval) = 1 Then

                            DateAkt = TableCarryOverItems.Rows.Item(Index).Item(1)

                            'Nur neue Einträge mit gültigen Intervallen
                            While DateAkt <= Today

                                ' Occurrences dated up to and including Today are considered, each
                                ' checked against Table from scratch.
                                ExistDeja = False

                                'Ergänzende Aktivitäten oder Updates bei bereits in Tabelle vorhandenem Eintrag.

                                'Verbleibende Aktivität: Datenübernahme der restlichen Parameter nach neu vorhandener Tabelle
                                'An alten Einträgen wird nichts verändert

                                'Schleife durch TableGesamt zu überprüfen, ob Eintrag bereits vorhanden
                                '(Eintrag wird als vorhanden betrachtet, wenn bis zum aktuellen Tag (Datum) gefunden.
                                For IndexH = 0 To Table.Rows.Count - 1
                                    ' An occurrence counts as booked only when all five values
                                    ' match. A booked row whose amount or notes were edited no
                                    ' longer matches, and the occurrence is listed again.
                                    If (Table.Rows.Item(IndexH).Item(0) = TableCarryOverItems.Rows.Item(Index).Item(0) And Table.Rows.Item(IndexH).Item(1) = DateAkt) And _
                                    (Table.Rows.Item(IndexH).Item(7) = TableCarryOverItems.Rows.Item(Index).Item(2)) And _
                                    (Table.Rows.Item(IndexH).Item(8) = TableCarryOverItems.Rows.Item(Index).Item(3)) And _
                                    (Table.Rows.Item(IndexH).Item(9) = TableCarryOverItems.Rows.Item(Index).Item(4)) Then
                                        ExistDeja = True
                                        Exit For
                                    End If
                                Next

                                'Wenn Eintrag nicht in TableGesamt vorhanden ist, weiterverarbeiten, also in TableMehrjahresrechnung übertragen
                                If ExistDeja = False Then

                                    ' The new row has five columns in the order category,
                                    ' occurrence date, notes, amount, currency, the same order as
                                    ' the display table of Determine_TableViewMain.
                                    RowAdd = TableCarryOverItemsCurr.NewRow
                                    RowAdd(0) = TableCarryOverItems.Rows.Item(Index).Item(0)
                                    RowAdd(1) = DateAkt
                                    RowAdd(2) = TableCarryOverItems.Rows.Item(Index).Item(2)
                                    RowAdd(3) = TableCarryOverItems.Rows.Item(Index).Item(3)
                                    RowAdd(4) = TableCarryOverItems.Rows.Item(Index).Item(4)

                                    'Update Referenz Tabelle (Kopie vom übertragenen Datensatz, der nochmal verwendet 
                                    'wird in Intevallschleife)
                                    TableCarryOverItemsCurr.Rows.Add(RowAdd)

                                End If


                                If Interval(1) = "d" Then
                                    ' Interval(0) is text and is converted to the integer count
                                    ' the calendar methods take. Example: a first date on the 10th
                                    ' with interval "1_m" gives occurrences on the 10th of each
                                    ' month until today.
                                    DateAkt = MyCalendar.AddDays(DateAkt, Interval(0))
                                ElseIf Interval(1) = "w" Then
                                    DateAkt = MyCalendar.AddWeeks(DateAkt, Interval(0))
                                ElseIf Interval(1) = "m" Then
                                    ' GregorianCalendar.AddMonths keeps the day where possible and
                                    ' clips it to the last day of shorter months. Each step starts
                                    ' from the previous result, so a clipped day carries into all
                                    ' later steps.
                                    DateAkt = MyCalendar.AddMonths(DateAkt, Interval(0))
                                ElseIf Interval(1) = "y" Then
                                    DateAkt = MyCalendar.AddYears(DateAkt, Interval(0))
                                Else
                                    ' An unknown unit leaves the method at once, so later items in
                                    ' TableCarryOverItems are not processed either.
                                    Exit Sub
                                End If

                            End While

                        End If

                    End If

                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps a unit index from the options to the unit text stored in rows. For "Mileage", 0 is "km"
    ''' and 1 is "mi"; for "FuelAmount", 0 is "l", 1 is "g-US" and 2 is "g-UK"; for
    ''' "FuelConsumption", indexes 0 to 7 name the consumption units. Unknown indexes or unit types
    ''' give "". Factor_FuelAmount and the mileage checks compare against these same texts.
    ''' </summary>
    Public Function Translate_Unit_Idx_To_Name(ByVal Idx As Integer, ByVal UnitType As String) As String

        Translate_Unit_Idx_To_Name = ""

        If UnitType = "Mileage" Then
            Select Case Idx
                Case 0
                    Translate_Unit_Idx_To_Name = "km"
                Case 1
                    Translate_Unit_Idx_To_Name = "mi"
                Case Else
                    Translate_Unit_Idx_To_Name = ""
            End Select
        ElseIf UnitType = "FuelAmount" Then
            Select Case Idx
                Case 0
                    Translate_Unit_Idx_To_Name = "l"
                Case 1
                    Translate_Unit_Idx_To_Name = "g-US"
                Case 2
                    Translate_Unit_Idx_To_Name = "g-UK"
                Case Else
                    Translate_Unit_Idx_To_Name = ""
            End Select
        ElseIf UnitType = "FuelConsumption" Then
            Select Case Idx
                Case 0
                    Translate_Unit_Idx_To_Name = "l/100km"
                Case 1
                    Translate_Unit_Idx_To_Name = "l/100mi"
                Case 2
                    Translate_Unit_Idx_To_Name = "g-US/100mi"
                Case 3
                    Translate_Unit_Idx_To_Name = "g-UK/100mi"
                Case 4
                    Translate_Unit_Idx_To_Name = "km/l"
                Case 5
                    Translate_Unit_Idx_To_Name = "mi/l"
                Case 6
                    Translate_Unit_Idx_To_Name = "mpg-US"
                Case 7
                    Translate_Unit_Idx_To_Name = "mpg-UK"
                Case Else
                    Translate_Unit_Idx_To_Name = ""
            End Select
        End If


    End Function

    ''' <summary>
    ''' Accepts times typed as hours and minutes separated by one ":" and returns them trimmed, or
    ''' "" when the shape does not fit. Hours must be numeric with at most two characters. Minutes
    ''' must be exactly two digits, or longer text that starts with two numeric characters and ends
    ''' with "AM" or "PM". Examples: " 9:05 " gives "9:05", "9:5" gives "", and "9:05 PM" and
    ''' "09:30PM" are returned unchanged. Only the shape is checked, not the ranges of hours and
    ''' minutes.
    ''' </summary>
    Public Function Translate_String_To_TimeString(ByVal InputString As String) As String

        Dim Elemente() As String = Nothing

        Translate_String_To_TimeString = ""

        ' Only blanks are trimmed from the ends, and Split on ":" must give exactly two parts.
        Elemente = Split(InputString.Trim(" "c), ":", , CompareMethod.Binary)

        If UBound(Elemente) = 1 Then

            ' Length <= 2 allows one- or two-digit hours such as "9" or "09".
            If IsNumeric(Elemente(0)) = True And Elemente(0).Length <= 2 Then
                If Elemente(1).Length = 2 And IsNumeric(Elemente(1)) = True Then
                    Translate_String_To_TimeString = Elemente(0) & ":" & Elemente(1)
                ElseIf Elemente(1).Length > 2 Then
                    ' Substring(Length - 2, 2) takes the last two characters, so anything between
                    ' the minutes and "AM" or "PM", such as a space, is accepted.
                    If IsNumeric(Elemente(1).Substring(0, 2)) = True And (Elemente(1).Substring(Elemente(1).Length - 2, 2) = "AM" Or Elemente(1).Substring(Elemente(1).Length - 2, 2) = "PM") Then
                        Translate_String_To_TimeString = Elemente(0) & ":" & Elemente(1)
                    End If
                End If
            End If

        End If


    End Function

    ''' <summary>
    ''' Returns the conversion factor for the currency named CurrName relative to the default
    ''' currency: its Faktor divided by that of MainOptions.DefCurr. Example: a Faktor of 2 with a
    ''' default Faktor of 1 gives 2, so an amount of 10 counts as 20. An unknown name or a Nothing
    ''' Currencies array gives 0, which every caller in this module treats as an unknown currency.
    ''' </summary>
    Public Function Factor_Currency(ByVal CurrName As String) As Single
        'Ermittelt den Umrechnungsfaktor für Währung Pl
        'Index bezieht sich auf Array  Class-Variable Currencies

        Dim index As Integer = 0
        Factor_Currency = 0

        If IsNothing(Currencies) = False Then
            For index = 0 To UBound(Currencies)
                If Currencies(index).Name = CurrName Then
                    ' A currency whose Faktor equals the default currency's gets factor 1.
                    Factor_Currency = Currencies(index).Faktor / MainOptions.DefCurr.Faktor
                    Exit For
                End If
            Next index
        End If

    End Function

    ''' <summary>
    ''' Returns the factor that converts a fuel amount in FuelUnitName ("l", "g-US" or "g-UK") into
    ''' the unit chosen in MainOptions.UnitFuelAmount (0 litres, 1 US gallons, 2 imperial gallons).
    ''' It uses 3.785 and 4.546 litres per US and imperial gallon. Example: with US gallons chosen,
    ''' 50 "l" times 1/3.785 is about 13.2. Unknown unit names or option values give 0, which turns
    ''' the converted amount into 0.
    ''' </summary>
    Public Function Factor_FuelAmount(ByVal FuelUnitName As String) As Single
        'Ermittelt den Umrechnungsfaktor für die Kraftstoffmenge

        Dim GallonsToLitres As Single = 3.785
        Dim ImpGallToLitres As Single = 4.546

        Factor_FuelAmount = 0

        Select Case MainOptions.UnitFuelAmount
            Case 0
                Select Case FuelUnitName
                    Case "l"
                        Factor_FuelAmount = 1 'Liter -> Liter
                    Case "g-US"
                        Factor_FuelAmount = GallonsToLitres 'Gallonen-US -> Liter
                    Case "g-UK"
                        Factor_FuelAmount = ImpGallToLitres 'Gallonen-UK -> Liter
                    Case Else
                        Factor_FuelAmount = 0
                End Select
            Case 1
                Select Case FuelUnitName
                    Case "l"
                        Factor_FuelAmount = 1.0 / GallonsToLitres 'Liter -> Gallonen-US 
                    Case "g-US"
                        Factor_FuelAmount = 1 'Gallonen-US -> Gallonen-US
                    Case "g-UK"
                        Factor_FuelAmount = ImpGallToLitres / GallonsToLitres 'Gallonen-UK -> Gallonen-US 
                    Case Else
                        Factor_FuelAmount = 0
                End Select
            Case 2
                Select Case FuelUnitName
                    Case "l"
                        Factor_FuelAmount = 1.0 / ImpGallToLitres 'Liter -> Gallonen-UK
                    Case "g-US"
                        Factor_FuelAmount = GallonsToLitres / ImpGallToLitres 'Gallonen-US -> Gallonen-UK
                    Case "g-UK"
                        Factor_FuelAmount = 1 'Gallonen-UK -> Gallonen-UK
                    Case Else
                        Factor_FuelAmount = 0
                End Select
            Case Else
                Factor_FuelAmount = 0
        End Select

    End Function

    ''' <summary>
    ''' Draws the value ticks and labels of a chart's y axis. The maximum data value is rounded up
    ''' to the next step of a fixed ladder from 1 to 10000 and returned in SkalMax. Three to six
    ''' evenly spaced ticks are then drawn between Y_0 (value 0) and Y_Max (value SkalMax). A
    ''' Maximum of 0 or less, or above 10000, draws nothing and returns Maximum itself.
    ''' </summary>
    Public Sub Zeichne_YSkalaDiagramm(ByRef Grafik As Graphics, ByRef SkalMax As Single, ByVal Maximum As Single, ByVal Y_0 As Single, ByVal Y_Max As Single, ByVal RandLinks As Single, ByVal ScalPen As Pen, ByVal ScalFont As Font, ByVal ScalBrush As Brush, ByVal WidthMarks As Single)

        'Osizllographen-Forumalt (f(y)=y_0+(Y_0-y_Max)t/t_Max mit y=Y-Koordinate des Punktes, der Skala erhalten 
        'soll, Y_0=Y-Position Nullpunkt, y_Max=Y-Position Maximum, b=Konstante zwischen 0 und 1 (Anteil in Prozent, wie viel das Extreum (x_Max, y_Max) durch das
        'Maximum festgelegt wird (also Maximum der Achsenbeschriftung). (t/t_Max)= 1/250 (max. 250 Datenpunkte auf X-Achse, also Prozent der X-Position

        Dim Wertedifferenz As Single = Y_0 - Y_Max
        Dim ValuePosition As Single
        Dim DeltaY As Single
        Dim DeltaX As Single
        Dim Index As Integer = 0

        'Skala ermitteln und zeichnen

        If Maximum > 0 And Maximum <= 1 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 1
            ' Each tick lies at Y_0 minus the pixel span times value/SkalMax. Tick marks extend
            ' right of RandLinks over WidthMarks and labels sit left of it, shifted by the width
            ' of a template string sized for the longest label and centred on the tick by half the
            ' height of "X".
            For Index = 1 To 4
                'Wertebereich auf Viertel auflösen 
                ValuePosition = CSng(Y_0 - ((Wertedifferenz / 1 * Index * 0.25)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 0.25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X.XX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 1 And Maximum <= 2 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 2
            For Index = 1 To 4
                'Wertebereich auf Viertel auflösen 
                ValuePosition = CSng(Y_0 - ((Wertedifferenz / 2 * Index * 0.5)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 0.5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X.X", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 2 And Maximum <= 3 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 3
            For Index = 1 To 3
                'Wertebereich in Drittel auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 3 * Index))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next


        ElseIf Maximum > 3 And Maximum <= 5 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 5
            For Index = 1 To 5
                'Wertebereich in Fünftel auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 5 * Index))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 5 And Maximum <= 10 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 10
            For Index = 1 To 4
                'Wertebereich auf 2.5-Schritte auflösen 
                ValuePosition = CSng(Y_0 - ((Wertedifferenz / 10 * (Index * 2.5))))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 2.5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X.X", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 10 And Maximum <= 15 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 15
            For Index = 1 To 3
                'Wertebereich auf 5-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 15 * (Index * 5)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 15 And Maximum <= 20 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 20
            For Index = 1 To 4
                'Wertebereich auf 5-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 20 * (Index * 5)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 20 And Maximum <= 25 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 25
            For Index = 1 To 5
                'Wertebereich auf 5-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 25 * (Index * 5)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 25 And Maximum <= 30 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 30
            For Index = 1 To 3
                'Wertebereich auf 10-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 30 * (Index * 10)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 10, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next


        ElseIf Maximum > 30 And Maximum <= 50 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 50
            For Index = 1 To 5
                'Wertebereich auf 10-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 5 * (Index)))
                ' Dividing the span by 5 equals dividing by 50 and multiplying by Index × 10, so
                ' the ticks match the labels 10 to 50.
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 10, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 50 And Maximum <= 75 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 75
            For Index = 1 To 3
                'Wertebereich auf 25-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 75 * (Index * 25)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 75 And Maximum <= 100 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 100
            For Index = 1 To 4
                'Wertebereich auf 25-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 100 * (Index * 25)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 100 And Maximum <= 150 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 150
            For Index = 1 To 6
                'Wertebereich auf 25-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 150 * (Index * 25)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 150 And Maximum <= 250 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 250
            For Index = 1 To 5
                'Wertebereich auf 50-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 250 * (Index * 50)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 50, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 250 And Maximum <= 500 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 500
            ' Example: Maximum 420 gives SkalMax 500. With Y_0 = 400 and Y_Max = 100 the span is
            ' 300, and the tick labelled 100 sits at 400 - 300 / 500 × 100 = 340.
            For Index = 1 To 5
                'Wertebereich auf 100-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 500 * (Index * 100)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 100, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 500 And Maximum <= 1000 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 1000
            For Index = 1 To 4
                'Wertebereich auf 250-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 1000 * (Index * 250)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 250, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 1000 And Maximum <= 1500 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 1500
            For Index = 1 To 3
                'Wertebereich auf 500-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 1500 * (Index * 500)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 1500 And Maximum <= 2000 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 2000
            For Index = 1 To 4
                'Wertebereich auf 500-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 2000 * (Index * 500)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 2000 And Maximum <= 3000 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 3000
            For Index = 1 To 6
                'Wertebereich auf 500-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 3000 * (Index * 500)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 3000 And Maximum <= 5000 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 5000
            For Index = 1 To 5
                'Wertebereich auf 1000-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 5000 * (Index * 1000)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 1000, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 5000 And Maximum <= 7500 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 7500
            For Index = 1 To 3
                'Wertebereich auf 2500-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 7500 * (Index * 2500)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 2500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        ElseIf Maximum > 7500 And Maximum <= 10000 Then

            'Max-Skala für X und Y-Achse deklarieren
            SkalMax = 10000
            For Index = 1 To 4
                'Wertebereich auf 2500-Schritte auflösen 
                ValuePosition = Y_0 - ((Wertedifferenz / 10000 * (Index * 2500)))
                Grafik.DrawLine(ScalPen, RandLinks, ValuePosition, RandLinks + WidthMarks, ValuePosition)
                Grafik.DrawString(Index * 2500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, ValuePosition - (Grafik.MeasureString("X", ScalFont).Height / 2))
            Next

        Else

            ' Outside the ladder no ticks are drawn, and SkalMax is Maximum itself.
            SkalMax = Maximum

        End If

    End Sub

    ''' <summary>
    ''' Converts an RGB colour with components 0..255 to a hue in degrees and a saturation and value
    ''' in 0..1. Out-of-range input shows a message and leaves H, S and V unchanged. The hue depends
    ''' on which component is smallest: each case picks a base sector and uses the difference of the
    ''' other two components. Example: (0, 0, 255) has red as minimum, so Diff = 0 - 1 = -1, Indexer
    ''' 3 and H = 60 × (3 - (-1)) = 240, with S = 1 and V = 1.
    ''' </summary>
    Public Sub Change_RGB_To_HSV(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer, ByRef H As Single, ByRef S As Single, ByRef V As Single)
        '"BackGround:= RGB(0,0,52)" "Back Ground color 2: = RGB(0,0,70)
        'Formel zur Umrechnung von RGB-Wert nach HSV:
        'V=Max der Gruppe(Rot,Grün, Blau)"
        'S=(V-(Min der Gruppe(Rot, Grün, Blau))/V"
        'H=60*(Rot+1-(Grün-Wert der Gruppe(Grün,Blau))/(V-(Min der Gruppe(RGB)))

        Dim MAX As Single
        Dim Min As Single
        Dim Diff As Single
        Dim Indexer As Single
        Dim RH As Single
        Dim G_H As Single
        Dim B_H As Single


        'Test auf Legalität der Farbwertangaben 0-255; sonst Error
        If R < 0 Or R > 255 Or G < 0 Or G > 255 Or B < 0 Or B > 255 Then

            MsgBox("Error with RGB input color!", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub

        End If

        'Umrechnung Folgt laut Formel vom 20080526, 1010
        '"V=Max der Gruppe(Rot,Grün, Blau)"
        '"S=(V-(Min der Gruppe(Rot, Grün, Blau))/V"
        '"H=60*(Ro+rt1-(Grün-Wert der Gruppe(Grün,Blau))/(V-(Min der Gruppe(RGB)))

        'Vorab Min,Max Norm.
        RH = CSng(R / 255)
        ' Each component is scaled to 0..1 before the minimum and maximum are taken.
        G_H = CSng(G / 255)
        B_H = CSng(B / 255)

        'Min und Max Wert ermitteln
        Min = Math.Min(RH, Math.Min(G_H, B_H))
        MAX = Math.Max(RH, Math.Max(G_H, B_H))

        'Test auf alle Abstufungen Grau
        If Min = MAX Then

            'Maximum Value
            V = Min
            'HUe to undefinitive state
            H = 0
            'Sättigung undefinitionfinitive
            S = 0

        Else

            'Differenz zwischen Se und gemeinsamen Maximum abarbeiten und für Indexer notwendigen Aufzählungs-Koeffizienten festles
            If RH = Min Then
                ' When red is the minimum (checked first, so ties go here), the hue lies between
                ' green and blue: Diff = G - B with base 3. Example: (0, 255, 0) gives Diff 1 and
                ' H = 60 × (3 - 1) = 120.
                Diff = G_H - B_H
                'Farbton Rot
                Indexer = 3
            ElseIf B_H = Min Then
                ' When blue is the minimum, the hue lies between red and green with base 1.
                ' Example: (255, 0, 0) gives Diff 1 and H = 0.
                Diff = RH - G_H
                'Farbton grün
                Indexer = 1
            Else
                ' When green is the minimum, the hue lies between blue and red with base 5.
                ' Example: (255, 0, 255) gives Diff 0 and H = 300.
                Diff = B_H - RH
                'Farbton blau
                Indexer = 5
            End If

            'Farbton
            H = 60 * (Indexer - (Diff / (MAX - Min)))
            'Sättigung
            S = (MAX - Min) / MAX
            'Highness
            V = MAX

        End If

    End Sub

    ''' <summary>
    ''' Converts a hue in degrees and a saturation and value in 0..1 back to RGB components 0..255.
    ''' With S = 0 all components equal V × 255. Otherwise H/60 selects one of six sectors, and p, q
    ''' and t are the lowest, falling and rising components inside it. Example: H = 240, S = 1, V =
    ''' 1 gives sector 4 with fraction 0, p = 0 and t = 0, so (0, 0, 255). CInt rounds each product
    ''' to the nearest integer.
    ''' </summary>
    Public Sub Change_HSV_To_RGB(ByVal H As Single, ByVal S As Single, ByVal V As Single, ByRef R As Integer, ByRef G As Integer, ByRef B As Integer)
        'Mit Hilfe der Formeln 20080526, 1440
        'Delka_H=60°/S
        'i=Rund auf Aufzählungskoeffizient(H/Delta_H)
        'f=(H/Delta_H)-i
        'p=V*(1-S)
        'q=V*(1-S*f)
        't=V*(1-S*(1-f))
        '(1) i=0 -> c=(v,t,p)
        '(2) i=1-> c=(q,v,p)
        '(3) i=2 -> c=(p,v,t)
        '(4) i=3 -> c=(p,q,v)
        '(5) i=4 -> c=(t,p,v)
        '(6) sonst c=(v,p,q)
        '
        'wenn S=0, dann c2=v3
        'V wird mit H als Index bestimmt


        Dim i As Integer = 0
        Dim f As Single
        Dim p As Single
        Dim q As Single
        Dim t As Single

        If S = 0 Then

            'V Stellt keinen speziellen Farbton dar. Wenn Sättigung = 0 alle Farbkomponenten den gleichen Wert annehmen 
            R = CInt(V * 255)
            G = CInt(V * 255)
            B = CInt(V * 255)

        Else

            'Rundugsindex, Aufzählungsparameter f

            i = CInt(Math.Floor(H / 60))
            ' f is the position inside the 60-degree sector, from 0 at its start towards 1 at its
            ' end.
            f = (H / 60) - i

            ' p is the lowest component; q falls from V to p and t rises from p to V as f goes
            ' from 0 to 1.
            p = V * (1 - S)
            q = V * (1 - S * f)
            t = V * (1 - S * (1 - f))

            Select Case i
                Case 0
                    R = CInt(V * 255)
                    G = CInt(t * 255)
                    B = CInt(p * 255)
                Case 1
                    R = CInt(q * 255)
                    G = CInt(V * 255)
                    B = CInt(p * 255)
                Case 2
                    R = CInt(p * 255)
                    G = CInt(V * 255)
                    B = CInt(t * 255)
                Case 3
                    R = CInt(p * 255)
                    G = CInt(q * 255)
                    B = CInt(V * 255)
                Case 4
                    R = CInt(t * 255)
                    G = CInt(p * 255)
                    B = CInt(V * 255)
                ' Case Else covers sector 5, hues from 300 degrees, which uses (V, p, q).
                Case Else
                    R = CInt(V * 255)
                    G = CInt(p * 255)
                    B = CInt(q * 255)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Builds the fuel consumption table for the date range from all fuel rows of TableExp, in
    ''' table order. Each row's mileage and fuel amount are converted to the units chosen in
    ''' MainOptions, its cost to the default currency, and the distance since the previous fuel row
    ''' is stored. Consumption uses the full-to-full method and only for full fills: this fill plus
    ''' every fill since the last full fill, over the distance between the two. All rows are
    ''' computed before the date filter, so the first fill in the range still finds its earlier full
    ''' fill.
    ''' </summary>
    Public Sub Determine_TableShowFuelConsumption(ByRef TableConsumptShow As DataTable, ByVal TableExp As DataTable, ByVal StarDate As Date, ByVal EndDate As Date)
        'erszeugt die Tabelle, auf die der Benutzer zugreifen kann
        'Ergebnis: Tabelle 

        Dim Index As Integer
        Dim IndexH As Integer
        Dim IndexHM As Integer
        Dim DistKm_H As Single
        Dim Faktor As Single
        Dim Faktor_Currency_H As Single = 0.0
        Dim Faktor_FC_H As Single = 0.0
        Dim FuelConsumption As Single = 0.0
        Dim LastIdx As Integer = -1
        Dim LastFC As Single = 0
        Dim LastDistDriven As Integer = 0
        Dim DistKm As Single = 0.0
        ' TableConsumption collects every fuel row, while TableConsumptShow receives only those in
        ' the range.
        Dim TableConsumption As New DataTable
        Dim NewRow As DataRow = Nothing

        TableConsumption.Columns.Add("Date")
        TableConsumption.Columns.Add("Mileage")
        TableConsumption.Columns.Add("FuelAmount")
        TableConsumption.Columns.Add("Full")
        TableConsumption.Columns.Add("FuelConsumption")
        TableConsumption.Columns.Add("Amount")
        TableConsumption.Columns.Add("Currency")
        TableConsumption.Columns.Add("MileageDriven")

        TableConsumption.Columns(0).DataType = GetType(System.DateTime)
        TableConsumption.Columns(1).DataType = GetType(System.Int32)
        TableConsumption.Columns(2).DataType = GetType(System.Single)
        TableConsumption.Columns(3).DataType = GetType(System.Boolean)
        TableConsumption.Columns(4).DataType = GetType(System.Single)
        TableConsumption.Columns(5).DataType = GetType(System.Single)
        TableConsumption.Columns(7).DataType = GetType(System.Int32)


        TableConsumptShow = New DataTable

        TableConsumptShow.Columns.Add("Date")
        TableConsumptShow.Columns.Add("Mileage")
        TableConsumptShow.Columns.Add("FuelAmount")
        TableConsumptShow.Columns.Add("Full")
        TableConsumptShow.Columns.Add("FuelConsumption")
        TableConsumptShow.Columns.Add("Amount")
        TableConsumptShow.Columns.Add("Currency")
        TableConsumptShow.Columns.Add("MileageDriven")

        TableConsumptShow.Columns(0).DataType = GetType(System.DateTime)
        TableConsumptShow.Columns(1).DataType = GetType(System.Int32)
        TableConsumptShow.Columns(2).DataType = GetType(System.Single)
        TableConsumptShow.Columns(3).DataType = GetType(System.Boolean)
        TableConsumptShow.Columns(4).DataType = GetType(System.Single)
        TableConsumptShow.Columns(5).DataType = GetType(System.Single)
        TableConsumptShow.Columns(7).DataType = GetType(System.Int32)

        'Tabelle mit den Daten der Verbrauchs- und Kostenstatistik
        If Not IsNothing(TableExp) Then
            If TableExp.Rows.Count > 0 Then
                For Index = 0 To TableExp.Rows.Count - 1

                    ' Only rows with category "Tanken" or "Fuel" are taken, the two names
                    ' Check_Categ_Fuel creates.
                    If TableExp.Rows(Index).Item(0) = "Tanken" Or TableExp.Rows(Index).Item(0) = "Fuel" Then

                        NewRow = TableConsumption.NewRow

                        NewRow(0) = CDate(TableExp.Rows(Index).Item(1))

                        'Differenzierung Entfernungseinheiten für 'Mileage'
                        If TableExp.Rows(Index).Item(3) = "km" Then
                            ' Mileage unit index 0 means km. A "km" reading is kept when km are
                            ' chosen and divided by FactorMilesKm when miles are chosen. Any other
                            ' unit text is treated as miles and multiplied by FactorMilesKm when
                            ' km are chosen.
                            If MainOptions.UnitMileage = 0 Then
                                DistKm_H = 1
                            Else
                                DistKm_H = CSng(1.0 / FactorMilesKm)
                            End If
                        Else
                            If MainOptions.UnitMileage = 0 Then
                                DistKm_H = FactorMilesKm
                            Else
                                DistKm_H = 1
                            End If
                        End If
                        'DistKm: Entferungswert aus Tabelle DataTableExpenses; Einheit von Zelle 3
                        'DistKm_H: Umrechnungsfaktor für 'mi' in 'km' oder umgekehrt
                        'Result: Entfernung 'mi' oder 'km'/'ganzzahlig') [Faktor]


                        DistKm = TableExp.Rows(Index).Item(2)
                        ' The converted reading is rounded to a whole number.
                        NewRow(1) = CInt(DistKm * DistKm_H)

                        ' Example: with US gallons chosen, 40 "l" is stored as 40 / 3.785, about
                        ' 10.57.
                        NewRow(2) = CSng(TableExp.Rows(Index).Item(4)) * Factor_FuelAmount(CStr(TableExp.Rows(Index).Item(5)))

                        ' CBool converts the stored full flag; only full fills with a reading and
                        ' an amount get a consumption below.
                        NewRow(3) = CBool(TableExp.Rows(Index).Item(6))

                        'Tankstundendatum wird für den Kraftstoffverbrauch nur dann berücksichtigt, wenn gefüllt wurde und
                        'Kilometerstand sowie getankt Menge als größer 0 angegeben ist!
                        If NewRow(3) = True And NewRow(1) > 0 And NewRow(2) > 0 Then
                            'übertragene TabellenZeile vom Typ Tanken enthält sowohl vollständige Angaben als auch ist sie gefüllt 
                            'Also neuer Kraftstoffverbrauch ermitteln

                            'Index für Original- Kilometerstand ermitteln
                            If TableConsumption.Rows.Count > 0 Then
                                'Immer bis 0 prüfen, da sonst z.B. für den Fall dass die Daten nach Datum sortiert sind, die Fahrtaufzeichnungsphase je nach Tankfrequenz nicht korrkt verlassen wird
                                LastIdx = -1
                                ' The search goes back from the newest row and takes the nearest
                                ' earlier full fill with a reading. All rows added so far come
                                ' earlier in table order.
                                For IndexHM = TableConsumption.Rows.Count - 1 To 0 Step -1
                                    If TableConsumption.Rows(IndexHM).Item(1) > 0 And TableConsumption.Rows(IndexHM).Item(3) = True Then
                                        LastIdx = IndexHM
                                        Exit For
                                    End If
                                Next


                                'Ermittlung des Kraftstoffverbrauchs stimmt sofern der aktuelle Tankvorgang nach der Aufzeichnungsphase erfolgt.
                                'D.h. alle Verbrennungen innerhalb der Aufzeichnungsdistanz wurden berücksichtigt!
                                If LastIdx > -1 Then
                                    ' LastFC starts with this fill's amount. The amount of the
                                    ' earlier full fill is not counted, because that fill filled
                                    ' the tank before the distance began.
                                    LastFC = CSng(NewRow(2))

                                    If LastIdx < TableConsumption.Rows.Count - 1 Then
                                        ' Fills between the two full fills, including partial
                                        ' ones, are added. If any of them has no amount, LastFC
                                        ' becomes -1 because the fuel used cannot be known, and
                                        ' the consumption is set to 0. Example: a full fill at
                                        ' 10000 km, a partial 20 l at 10300 km and a full 25 l at
                                        ' 10600 km give LastFC = 45 over 600 km.
                                        For IndexHM = LastIdx To TableConsumption.Rows.Count - 1
                                            If IndexHM > LastIdx Then
                                                If TableConsumption.Rows(IndexHM).Item(2) > 0 Then
                                                    LastFC = LastFC + TableConsumption.Rows(IndexHM).Item(2)
                                                Else
                                                    LastFC = -1
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If

                                    ' A reading not above the earlier full fill gives no
                                    ' consumption (0).
                                    If NewRow(1) > TableConsumption.Rows(LastIdx).Item(1) And LastFC > -1 Then

                                        LastDistDriven = CInt(NewRow(1) - TableConsumption.Rows(LastIdx).Item(1))

                                        ' Options 0 to 3 give fuel per 100 distance units and 4 to
                                        ' 7 give distance per fuel unit, matching the unit names
                                        ' of Translate_Unit_Idx_To_Name.
                                        Select Case MainOptions.UnitFuelConsumption
                                            Case 0
                                                If MainOptions.UnitMileage = 0 Then
                                                    'Rechenweg ist: Verbrauch=Fuelmenge/(Entfernung*Faktor) 
                                                    'The example calculation is as: FuelConsumption = FuelAmount / Distance
                                                    DistKm_H = 1 'km
                                                Else
                                                    DistKm_H = FactorMilesKm 'mi
                                                End If
                                                ' 1 / Factor_FuelAmount("l") converts the amount
                                                ' from the chosen fuel unit back into litres.
                                                ' Example for l/100km with km and litres chosen: 45
                                                ' × 1 × 100 / (600 × 1) = 7.5.
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("l"))
                                                NewRow(4) = CSng((LastFC * Faktor_FC_H * 100) / (LastDistDriven * DistKm_H))
                                            Case 1
                                                If MainOptions.UnitMileage = 0 Then
                                                    DistKm_H = CSng(1.0 / FactorMilesKm) 'mi
                                                Else
                                                    DistKm_H = 1 'km
                                                End If
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("l"))
                                                NewRow(4) = CSng((LastFC * Faktor_FC_H * 100) / (LastDistDriven * DistKm_H))
                                            Case 2
                                                If MainOptions.UnitMileage = 0 Then
                                                    DistKm_H = CSng(1.0 / FactorMilesKm) 'mi
                                                Else
                                                    DistKm_H = 1 'km
                                                End If
                                                ' Here the amount is converted into US gallons and
                                                ' the distance into miles, giving fuel per 100
                                                ' miles.
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("g-US"))
                                                NewRow(4) = CSng((LastFC * Faktor_FC_H * 100) / (LastDistDriven * DistKm_H))
                                            Case 3
                                                If MainOptions.UnitMileage = 0 Then
                                                    DistKm_H = CSng(1.0 / FactorMilesKm) 'mi
                                                Else
                                                    DistKm_H = 1 'km
                                                End If
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("g-UK"))
                                                NewRow(4) = CSng((LastFC * Faktor_FC_H * 100) / (LastDistDriven * DistKm_H))
                                            Case 4
                                                If MainOptions.UnitMileage = 0 Then
                                                    DistKm_H = 1 'km
                                                Else
                                                    DistKm_H = FactorMilesKm 'mi
                                                End If
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("l"))
                                                ' Distance per fuel: 600 km over 45 l gives about
                                                ' 13.3 km/l.
                                                NewRow(4) = CSng((LastDistDriven * DistKm_H) / (LastFC * Faktor_FC_H))
                                            Case 5
                                                If MainOptions.UnitMileage = 0 Then
                                                    DistKm_H = CSng(1.0 / FactorMilesKm) 'mi
                                                Else
                                                    DistKm_H = 1 'km
                                                End If
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("l"))
                                                NewRow(4) = CSng((LastDistDriven * DistKm_H) / (LastFC * Faktor_FC_H))
                                            Case 6
                                                If MainOptions.UnitMileage = 0 Then
                                                    DistKm_H = CSng(1.0 / FactorMilesKm) 'mi
                                                Else
                                                    DistKm_H = 1 'km
                                                End If
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("g-US"))
                                                NewRow(4) = CSng((LastDistDriven * DistKm_H) / (LastFC * Faktor_FC_H))
                                            Case 7
                                                If MainOptions.UnitMileage = 0 Then
                                                    DistKm_H = CSng(1.0 / FactorMilesKm) 'mi
                                                Else
                                                    DistKm_H = 1 'km
                                                End If
                                                Faktor_FC_H = CSng(1.0 / Factor_FuelAmount("g-UK"))
                                                NewRow(4) = CSng((LastDistDriven * DistKm_H) / (LastFC * Faktor_FC_H))
                                            Case Else
                                                NewRow(4) = 0
                                        End Select
                                    Else
                                        NewRow(4) = 0
                                    End If

                                Else
                                    NewRow(4) = 0
                                End If

                            Else
                                NewRow(4) = 0
                            End If

                        Else
                            NewRow(4) = 0
                        End If

                        ' An unknown currency gives -1 as the cost, the same marker
                        ' Determine_TableCategorySum uses.
                        Faktor_Currency_H = Factor_Currency(CStr(TableExp.Rows(Index).Item(9)))

                        If Faktor_Currency_H > 0 Then
                            NewRow(5) = CSng(TableExp.Rows(Index).Item(8)) * Faktor_Currency_H
                        Else
                            NewRow(5) = -1
                        End If

                        ' Every cost is now in the default currency, so its name is stored on each
                        ' row.
                        NewRow(6) = MainOptions.DefCurr.Name

                        'Differenz zum letzten Eintrag 
                        If TableConsumption.Rows.Count > 0 Then

                            ' MileageDriven is the difference to the previous fuel row, whether or
                            ' not that row was a full fill. It is 0 when either reading is missing
                            ' or the new reading is not higher.
                            If NewRow(1) > 0 And TableConsumption.Rows(TableConsumption.Rows.Count - 1).Item(1) > 0 And NewRow(1) > TableConsumption.Rows(TableConsumption.Rows.Count - 1).Item(1) Then
                                NewRow(7) = NewRow(1) - TableConsumption.Rows(TableConsumption.Rows.Count - 1).Item(1)
                            Else
                                NewRow(7) = 0
                            End If

                        Else
                            NewRow(7) = 0
                        End If

                        ' The row is added before the next iteration so that later fills can look
                        ' back at it.
                        TableConsumption.Rows.Add(NewRow)

                    End If

                Next

                'Filterung Tabelle Anzeigtabelle anhand des Datums-Range.
                If TableConsumption.Rows.Count > 0 Then
                    For Index = 0 To TableConsumption.Rows.Count - 1

                        ' The range is inclusive at both ends and compared against the full date
                        ' value.
                        If TableConsumption.Rows(Index).Item(0) >= StarDate And TableConsumption.Rows(Index).Item(0) <= EndDate Then

                            NewRow = TableConsumptShow.NewRow

                            NewRow(0) = TableConsumption.Rows(Index).Item(0)
                            NewRow(1) = TableConsumption.Rows(Index).Item(1)
                            NewRow(2) = TableConsumption.Rows(Index).Item(2)
                            NewRow(3) = TableConsumption.Rows(Index).Item(3)

                            NewRow(4) = TableConsumption.Rows(Index).Item(4)
                            NewRow(5) = TableConsumption.Rows(Index).Item(5)
                            NewRow(6) = TableConsumption.Rows(Index).Item(6)
                            NewRow(7) = TableConsumption.Rows(Index).Item(7)

                            TableConsumptShow.Rows.Add(NewRow)

                        End If

                    Next
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns the colour index of the first selected grid row when the colours in Color_Array are
    ''' given to rows in turn, starting over after the last one; it returns -1 when no row is
    ''' selected. The index equals the row number modulo the array length. Example: three colours
    ''' with the first selected row at index 4 give the sequence 0, 1, 2, 0, 1, so the result is 1.
    ''' </summary>
    Public Function SelIdx_ColorOverview(ByRef Color_Array() As Color, ByVal TableDataGridView As DataGridView) As Integer
        'Farbliches Unterscheidungsmerkmal: Der Benutzer hat die Ergebnistabelle bereits gedruckt. Er möchte etwas ändern und eventuell unnötige
        'Angaben entfernen (durchstreichen). Durch das Farbschema erkennt man auf einen Blick, welche Fälle betroffen sind und kann entscheiden.
        'Außerdem ändert sich die Farbe bei 3 oder 4 hinteirander gesetzten Fällen. Auf diese Weise können auch Überschneidungen weniger offensichtlich
        'identifiziert werden.

        Dim Index As Integer
        Dim IndexH As Integer = 0
        Dim SelIdx As Integer = -1

        If TableDataGridView.RowCount > 0 Then

            IndexH = 0

            For Index = 0 To TableDataGridView.RowCount - 1

                If TableDataGridView.Rows(Index).Selected = True Then
                    SelIdx = IndexH
                    Exit For
                End If

                ' UBound is the last colour index, so after it IndexH wraps to 0.
                If IndexH >= UBound(Color_Array) Then
                    IndexH = 0
                Else
                    IndexH = IndexH + 1
                End If

            Next

        End If

        Return SelIdx

    End Function

    ''' <summary>
    ''' Builds the category table for the vehicle comparison from VehCompData. Each category name
    ''' appears once, with the highest cost any vehicle has for it, and rows are sorted by that
    ''' cost, highest first. Headers follow the language, and the first column is filled with "".
    ''' </summary>
    Public Sub Determine_ColorTableComparison(ByRef TableColor As DataTable)

        Dim Index As Integer
        Dim IndexH As Integer
        Dim IndexHM As Integer
        Dim NewRowHM As DataRow = Nothing
        Dim TableHelp As New DataTable
        Dim NewRow As DataRow = Nothing

        'Table Init
        TableHelp.Columns.Add("Category")
        TableHelp.Columns.Add("Costs")
        TableHelp.Columns(1).DataType = GetType(System.Single)

        TableColor = New DataTable

        Select Case MainOptions.Language
            Case "Deutsch"
                TableColor.Columns.Add("Farbe")
                TableColor.Columns.Add("Kategorie")
            Case "English"
                TableColor.Columns.Add("Color")
                TableColor.Columns.Add("Category")
            Case Else
                TableColor.Columns.Add("Farbe")
                TableColor.Columns.Add("Kategorie")
        End Select

        TableColor.Columns.Add("Costs")
        TableColor.Columns(2).DataType = GetType(System.Single)

        If Not IsNothing(VehCompData) Then
            For Index = 0 To UBound(VehCompData)

                'Test Array CategName initialisiert
                If Not IsNothing(VehCompData(Index).CategName) Then

                    For IndexH = 0 To UBound(VehCompData(Index).CategName)

                        'Suchen, ob Fahrzeug bzw. Kategorie-Namen bereits vorhanden
                        If TableHelp.Rows.Count > 0 Then
                            ' The loop runs one past the last row; that step means the category is
                            ' new and appends it. A matching name keeps the larger of the two
                            ' costs.
                            For IndexHM = 0 To TableHelp.Rows.Count
                                If IndexHM = TableHelp.Rows.Count Then
                                    NewRowHM = TableHelp.NewRow
                                    NewRowHM(0) = VehCompData(Index).CategName(IndexH)
                                    ' Costs is read at the same index as CategName, so both arrays
                                    ' must have the same length.
                                    NewRowHM(1) = VehCompData(Index).Costs(IndexH)
                                    TableHelp.Rows.Add(NewRowHM)
                                    Exit For
                                ElseIf VehCompData(Index).CategName(IndexH) = TableHelp.Rows(IndexHM).Item(0) Then
                                    If VehCompData(Index).Costs(IndexH) > TableHelp.Rows(IndexHM).Item(1) Then
                                        TableHelp.Rows(IndexHM).Item(1) = VehCompData(Index).Costs(IndexH)
                                    End If
                                    Exit For
                                End If
                            Next
                        Else
                            NewRowHM = TableHelp.NewRow
                            NewRowHM(0) = VehCompData(Index).CategName(IndexH)
                            NewRowHM(1) = VehCompData(Index).Costs(IndexH)
                            TableHelp.Rows.Add(NewRowHM)
                        End If


                    Next

                End If

            Next

            If TableHelp.Rows.Count > 0 Then
                For IndexHM = 0 To TableHelp.Rows.Count - 1
                    'Referenz von Tabelle setzten
                    NewRow = TableColor.NewRow

                    'Hier sollte an 1. Stelle eine Farbe eingetragen werden
                    NewRow(0) = ""
                    NewRow(1) = TableHelp.Rows(IndexHM).Item(0)
                    NewRow(2) = TableHelp.Rows(IndexHM).Item(1)

                    If TableColor.Rows.Count > 0 Then
                        ' This is the same insertion sort as in Determine_TableCategorySum: a row
                        ' goes before the first smaller cost, and equal costs keep their
                        ' first-seen order.
                        For IndexH = 0 To TableColor.Rows.Count
                            If IndexH = TableColor.Rows.Count Then
                                TableColor.Rows.Add(NewRow)
                            ElseIf NewRow(2) > TableColor.Rows(IndexH).Item(2) Then
                                TableColor.Rows.InsertAt(NewRow, IndexH)
                                Exit For
                            End If
                        Next
                    Else
                        TableColor.Rows.Add(NewRow)
                    End If

                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills VehCompData with one entry per row of TableVehicles: id, name, minimum, maximum and
    ''' average computed fuel consumption for the period, and the category totals. For each vehicle,
    ''' Read_COData gets TableGesamtFz and the vehicle's id. TableGesamtFz then serves as that
    ''' vehicle's expense table for the date range, the consumption table and the category sums. The
    ''' period is recomputed per vehicle from cmbPeriod without asking, except for the user-defined
    ''' choice, where StartDate and EndDate apply to all.
    ''' </summary>
    Public Sub Determine_VehicleCompData(ByVal StartDate As Date, ByVal EndDate As Date, ByVal cmbPeriod As ComboBox)
        'Initialisierung der Ausgangsdatentabelle

        Dim StartDateFz As Date
        Dim EndDateFz As Date
        Dim TableGesamtFz As New DataTable
        Dim TableShowDataFz As New DataTable
        Dim TableShowGraphExpensesFz As New DataTable
        Dim Index As Integer
        Dim IndexH As Integer
        Dim TableCategSum As New DataTable
        Dim FuelConsumption As Single
        Dim CountFuelConsumption As Integer = 0

        If Not IsNothing(TableVehicles) Then
            If TableVehicles.Rows.Count > 0 Then
                'für alle Fahrzeuge berechnen:
                For Index = 0 To TableVehicles.Rows.Count - 1

                    Read_COData(TableGesamtFz, TableVehicles.Rows(Index).Item(0))

                    'Neue-EndDate und Start-Date ermitteln 
                    If cmbPeriod.SelectedIndex = 3 Then
                        ' A user-defined period applies to every vehicle as given, because
                        ' Determine_StartEndDates is called with AskUser False for the other
                        ' choices.
                        StartDateFz = StartDate
                        EndDateFz = EndDate

                    Else
                        ' Month and year come from the main window's date, while all data spans
                        ' the vehicle's own earliest and latest rows.
                        Determine_StartEndDates(StartDateFz, EndDateFz, TableGesamtFz, cmbPeriod, False)
                    End If

                    Determine_TableShowFuelConsumption(TableShowDataFz, TableGesamtFz, StartDateFz, EndDateFz)

                    'neue Array-Dimension für das aktuelle Fahrzeug hinzufügen
                    ReDim Preserve VehCompData(Index)

                    'Array-Werte in Compare-Data-Array (VehCompData) eintragen; Kilometerwert wird immer gespeichert.
                    VehCompData(Index).VehID = TableVehicles.Rows(Index).Item(0)
                    VehCompData(Index).VehName = CStr(TableVehicles.Rows(Index).Item(1))

                    'Kraftstoffverbrauchswerte bestimmen - und in Array übernehmen!
                    VehCompData(Index).FuelConsAvg = 0
                    ' 0 stands for "no value yet": the minimum is replaced whenever it is still 0,
                    ' and rows without a computed consumption (0) are skipped.
                    VehCompData(Index).FuelConsMin = 0
                    VehCompData(Index).FuelConsMax = 0
                    FuelConsumption = 0
                    CountFuelConsumption = 0

                    If Not IsNothing(TableShowDataFz) Then
                        If TableShowDataFz.Rows.Count > 0 Then
                            'Tabellendaten für Anzeige der Ergebnisse berechnen
                            For IndexH = 0 To TableShowDataFz.Rows.Count - 1

                                ' Example: consumptions 6.5, 0 and 7.5 give a minimum of 6.5, a
                                ' maximum of 7.5 and an average of 7.0, with the 0 left out.
                                If TableShowDataFz.Rows(IndexH).Item(4) > 0 Then
                                    'Max und Min-Werte ermitteln
                                    If VehCompData(Index).FuelConsMax < TableShowDataFz.Rows(IndexH).Item(4) Then
                                        VehCompData(Index).FuelConsMax = CSng(TableShowDataFz.Rows(IndexH).Item(4))
                                    End If
                                    'MinKraftstoffverbrauc
                                    If VehCompData(Index).FuelConsMin > TableShowDataFz.Rows(IndexH).Item(4) Or VehCompData(Index).FuelConsMin = 0 Then
                                        VehCompData(Index).FuelConsMin = CSng(TableShowDataFz.Rows(IndexH).Item(4))
                                    End If
                                    FuelConsumption = FuelConsumption + TableShowDataFz.Rows(IndexH).Item(4)
                                    CountFuelConsumption = CountFuelConsumption + 1
                                End If

                            Next
                            If CountFuelConsumption > 0 Then
                                VehCompData(Index).FuelConsAvg = FuelConsumption / CountFuelConsumption
                            End If
                        End If
                    End If

                    ' The cost statistics use all expense rows of the range, not only fuel rows.
                    Determine_TableShowGraphExpenses(TableShowGraphExpensesFz, TableGesamtFz, StartDateFz, EndDateFz)

                    'Nur wenn Tabelle Fz gefüllt ist, Kostendaten bestimmen
                    If Not IsNothing(TableGesamtFz) Then

                        ' TableCategSum comes back sorted by total, highest first, so CategName
                        ' and Costs keep that order.
                        Determine_TableCategorySum(TableCategSum, TableShowGraphExpensesFz)

                        If Not IsNothing(TableCategSum) Then
                            If TableCategSum.Rows.Count > 0 Then
                                'Arrays in VehCompData der aktuellen Fz-Pos erweitern
                                'VehCompData(Index).CategName(Index) wird dann mit Inhalt gefüllt
                                For IndexH = 0 To TableCategSum.Rows.Count - 1
                                    ' ReDim Preserve grows both arrays one element at a time,
                                    ' keeping them the same length for
                                    ' Determine_ColorTableComparison.
                                    ReDim Preserve VehCompData(Index).CategName(IndexH)
                                    ReDim Preserve VehCompData(Index).Costs(IndexH)
                                    VehCompData(Index).CategName(IndexH) = CStr(TableCategSum.Rows(IndexH).Item(0))
                                    VehCompData(Index).Costs(IndexH) = CSng(TableCategSum.Rows(IndexH).Item(1))
                                Next
                            End If
                        End If

                    End If

                Next
            End If
        End If

    End Sub

End Module
