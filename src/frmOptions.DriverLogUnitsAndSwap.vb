Imports CarOrganizer_30.mdlDataInOut
Imports CarOrganizer_30.mdlMiscFunctions
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' handles changes of categories in the driver's log options
    ''' </summary>
    Private Sub btnDLChange_Click(sender As Object, e As EventArgs) Handles btnDLChange.Click

        ' The change dialog reports the edited name through ItemName, which is read after it
        ' closes.
        Dim FormChangeName As New frmMiscChangeName

        'check whether item is selected in categories listbox
        If lstDLCateg.Items.Count > 0 Then
            If lstDLCateg.SelectedIndex > -1 Then
                'show change form of the misc. module
                FormChangeName.DefaultItemName = CStr(lstDLCateg.SelectedItem)
                ' ShowDialog blocks until the dialog closes, so ItemName is read only after the
                ' user has finished.
                FormChangeName.ShowDialog()

                ' The list is filled from TempDLCateg in order, so the list index is the array
                ' index. The bound check keeps a stale list from writing past the array.
                If UBound(TempDLCateg) >= lstDLCateg.SelectedIndex Then
                    ' An empty name from the change dialog keeps the old name.
                    If FormChangeName.ItemName <> "" Then
                        TempDLCateg(lstDLCateg.SelectedIndex) = FormChangeName.ItemName
                    End If
                End If

                ' Refilling the list from the array also moves the selection back to the first
                ' entry.
                Show_CategDriverLog()
            End If
        End If

        FormChangeName.Dispose()

    End Sub
    ''' <summary>
    ''' resets the categories in the driver's log options to default names
    ''' </summary>
    Private Sub btnDLReset_Click(sender As Object, e As EventArgs) Handles btnDLReset.Click

        'reset the names according to selected language
        ReDim TempDLCateg(1)
        ' The defaults follow the saved MainOptions.Language, not a language chosen in this dialog
        ' and not yet applied.
        Select Case MainOptions.Language
            Case "Deutsch"
                TempDLCateg(0) = "Reisezweck"
                TempDLCateg(1) = "Besuchte Personen"
            Case "English"
                TempDLCateg(0) = "Purpose"
                TempDLCateg(1) = "People visited"
            ' Unknown language names get the German defaults, as in every other language switch of
            ' this form.
            Case Else
                TempDLCateg(0) = "Reisezweck"
                TempDLCateg(1) = "Besuchte Personen"
        End Select

        Show_CategDriverLog()

    End Sub
    ''' <summary>
    ''' handles changes for time format in the driver's log
    ''' </summary>
    Private Sub cmbDLTimeFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDLTimeFormat.SelectedIndexChanged

        ' The raw index is stored without a -1 check, so clearing the selection stores -1.
        TempOptions.DriverLogTimeFormat = cmbDLTimeFormat.SelectedIndex

    End Sub
    ''' <summary>
    ''' handles changes afterwards for number of digits in the driver's log which should be selected automatically
    ''' </summary>
    Private Sub chkDLAutoSelectDigits_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLAutoSelectDigits.CheckedChanged

        'set user option value
        TempOptions.DriverLogSelectLastDigits = chkDLAutoSelectDigits.Checked

        'enable or disable the option for selecting a static number of digits in the mileage
        lblDLSelectedDigits.Enabled = Not CBool(chkDLAutoSelectDigits.Checked)
        ' The fixed digit count applies only when automatic selection is off, so both of its
        ' controls follow the checkbox.
        nudDLSelectedDigits.Enabled = Not CBool(chkDLAutoSelectDigits.Checked)

    End Sub
    ''' <summary>
    ''' handles changes of number of digits in the driver's log which should be selected manually
    ''' </summary>
    Private Sub nudDLSelectedDigits_ValueChanged(sender As Object, e As EventArgs) Handles nudDLSelectedDigits.ValueChanged

        ' NumericUpDown.Value is Decimal. CInt rounds a fraction to the nearest integer, with .5
        ' going to the even neighbor.
        TempOptions.DriverLogSelectedDigits = CInt(nudDLSelectedDigits.Value)

    End Sub
    ''' <summary>
    ''' handles changes for mileage unit format
    ''' </summary>
    Private Sub cmbUNMileage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUNMileage.SelectedIndexChanged

        ' Items.Clear in SetLanguage_frmOptions leaves SelectedIndex at -1. The guard keeps the
        ' stored unit from being overwritten with -1 while the list is refilled.
        If cmbUNMileage.SelectedIndex > -1 Then
            ' The stored value is the position in the list. The order of the Items.Add calls in
            ' SetLanguage_frmOptions defines what each number means, e.g. 0 = kilometers and 1 =
            ' miles.
            TempOptions.UnitMileage = cmbUNMileage.SelectedIndex
        End If

    End Sub
    ''' <summary>
    ''' handles changes for unit format fuel amount
    ''' </summary>
    Private Sub cmbUNFuelAmount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUNFuelAmount.SelectedIndexChanged

        If cmbUNFuelAmount.SelectedIndex > -1 Then
            TempOptions.UnitFuelAmount = cmbUNFuelAmount.SelectedIndex
        End If

    End Sub
    ''' <summary>
    ''' handles changes for unit format fuel consumption
    ''' </summary>
    Private Sub cmbUNConsumption_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUNConsumption.SelectedIndexChanged

        If cmbUNConsumption.SelectedIndex > -1 Then
            TempOptions.UnitFuelConsumption = cmbUNConsumption.SelectedIndex
        End If

    End Sub
    ''' <summary>
    ''' reset changes
    ''' </summary>
    Private Sub btnUNReset_Click(sender As Object, e As EventArgs) Handles btnUNReset.Click

        ' Setting SelectedIndex on an empty list throws, hence the count check. Setting it raises
        ' SelectedIndexChanged, and that handler is what writes the default into TempOptions.
        If cmbUNMileage.Items.Count > 0 Then
            'reset mileage unit to first option (-> default)
            cmbUNMileage.SelectedIndex = 0
        End If

        If cmbUNFuelAmount.Items.Count > 0 Then
            'reset fuel amount unit to first option (-> default)
            cmbUNFuelAmount.SelectedIndex = 0
        End If

        If cmbUNConsumption.Items.Count > 0 Then
            'reset consumption unit to first option (-> default)
            cmbUNConsumption.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' sets the language of the form
    ''' </summary>
    Private Sub SetLanguage_frmOptions()

        ' Labels follow the saved language. A language picked in this dialog takes effect the next
        ' time the form is built.
        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"
                Me.Text = "Optionen"
                Me.btnCancel.Text = "Abbrechen"
                Me.tabGeneral.Text = "Allgemein"
                Me.tabVehicles.Text = "Fahrzeuge"
                Me.tabCurrencies.Text = "Wӓhrungen"
                Me.tabDriverLog.Text = "Fahrtenbuch"
                Me.tabUnits.Text = "Einheiten"
                Me.grpCateg.Text = "Kategorien"
                Me.lblLanguage.Text = "Sprache"
                Me.btnAddCateg.Text = "Hinzufügen"
                Me.btnChangeCateg.Text = "Ӓndern"
                Me.chkSaveNotes.Text = "Bemerkungen speichern und automatisch vorschlagen..."
                Me.chkCarryOverFixCost.Text = "Fixe Kosten wahlweise automatisch übernehmen..."
                Me.btnDeleteNotes.Text = "Zurücksetzen"
                Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                Me.grpNewVehicle.Text = "Neues Fahrzeug..."
                Me.lblNewVehName.Text = "Name"
                ' The unit in these labels comes from the saved MainOptions.UnitMileage, so a unit
                ' picked on the units tab shows only after the options are applied and the form is
                ' rebuilt.
                Me.lblNewVehMileage.Text = "Tachostand [" & Translate_Unit_Idx_To_Name(mdlDataInOut.MainOptions.UnitMileage, "Mileage") & "]"
                Me.chkNewVehService.Text = "Mitteilung Service"
                Me.lblNewVehLastServ.Text = "Letzter Service (" & Translate_Unit_Idx_To_Name(mdlDataInOut.MainOptions.UnitMileage, "Mileage") & ")"
                Me.lblNewVehServInterv.Text = "Intervall (" & Translate_Unit_Idx_To_Name(mdlDataInOut.MainOptions.UnitMileage, "Mileage") & ")..."
                Me.btnNewVehAdd.Text = "Hinzufügen"
                Me.btnVehChange.Text = "Ӓndern"
                Me.lblCurrDefCurr.Text = "Standardwӓhrung"
                Me.grpCurr.Text = "Wӓhrungen hinzufügen / entfernen"
                Me.lblCurrName.Text = "Name (Kurzzeichen)"
                Me.lblCurrFact.Text = "Umrechnungsfaktor"
                Me.btnCurrAdd.Text = "Hinzufügen"
                Me.btnCurrChange.Text = "Ӓndern"
                Me.grpDLCateg.Text = "Kategorien"
                Me.btnDLChange.Text = "Ӓndern"
                Me.btnDLReset.Text = "Zurücksetzen"
                Me.lblDLTimeFormat.Text = "Zeitformat"
                Me.chkDLAutoSelectDigits.Text = "Anzahl selktierter Digits im km-Stand automatisch ermitteln..."
                Me.lblDLSelectedDigits.Text = "Feste Anzahl selektierter Digits"
                Me.lblUNMilegae.Text = "Wegstrecke"
                Me.lblUNFuelAmount.Text = "Kraftstoffmenge"
                Me.lblUNConsumption.Text = "Verbrauch"
                Me.btnUNReset.Text = "Zurücksetzen"

                ' Every language branch must add the entries in the same order, because the index,
                ' not the text, is saved as the unit. Mileage uses 0 to 1, fuel amount 0 to 2 and
                ' consumption 0 to 7.
                Me.cmbUNMileage.Items.Clear()
                Me.cmbUNMileage.Items.Add("Kilometer (km)")
                Me.cmbUNMileage.Items.Add("Meilen (mi)")

                Me.cmbUNFuelAmount.Items.Clear()
                Me.cmbUNFuelAmount.Items.Add("Liter (l)")
                Me.cmbUNFuelAmount.Items.Add("Gallone US (g-US)")
                Me.cmbUNFuelAmount.Items.Add("Gallone UK (g-UK)")

                Me.cmbUNConsumption.Items.Clear()
                Me.cmbUNConsumption.Items.Add("Liter (l) / 100 km")
                Me.cmbUNConsumption.Items.Add("Liter (l) / 100 Meilen (mi)")
                Me.cmbUNConsumption.Items.Add("Gallonen-US (g-US) / 100 mi")
                Me.cmbUNConsumption.Items.Add("Gallonen-UK (g-UK) / 100 mi")
                Me.cmbUNConsumption.Items.Add("km / Liter (l)")
                Me.cmbUNConsumption.Items.Add("Meilen (mi) / Liter (l)")
                Me.cmbUNConsumption.Items.Add("Meilen per Gallone-US (mpg-US)")
                Me.cmbUNConsumption.Items.Add("Meilen per Gallone-UK (mpg-UK)")

            Case "English"
                Me.Text = "Options"
                Me.btnCancel.Text = "Cancel"
                Me.tabGeneral.Text = "General"
                Me.tabVehicles.Text = "Vehicles"
                Me.tabCurrencies.Text = "Currencies"
                Me.tabDriverLog.Text = "Driver's log"
                Me.tabUnits.Text = "Units"
                Me.grpCateg.Text = "Categories"
                Me.lblLanguage.Text = "Language"
                Me.btnAddCateg.Text = "Add"
                Me.btnChangeCateg.Text = "Edit"
                Me.chkSaveNotes.Text = "Save and automatically suggest notes/remarks..."
                Me.chkCarryOverFixCost.Text = "Carry over fix costs automatically for selected items..."
                Me.btnDeleteNotes.Text = "Reset"
                Me.cmnResetColWidth.Text = "Reset column width..."
                Me.grpNewVehicle.Text = "New vehicle..."
                Me.lblNewVehName.Text = "Name"
                Me.lblNewVehMileage.Text = "Mileage"
                Me.chkNewVehService.Text = "Reminder for service"
                Me.lblNewVehLastServ.Text = "Last service (" & Translate_Unit_Idx_To_Name(mdlDataInOut.MainOptions.UnitMileage, "Mileage") & ")"
                Me.lblNewVehServInterv.Text = "Interval (" & Translate_Unit_Idx_To_Name(mdlDataInOut.MainOptions.UnitMileage, "Mileage") & ")..."
                Me.btnNewVehAdd.Text = "Add"
                Me.btnVehChange.Text = "Change"
                Me.lblCurrDefCurr.Text = "Standard currency"
                Me.grpCurr.Text = "Add /  remove currency"
                Me.lblCurrName.Text = "Name (short)"
                Me.lblCurrFact.Text = "Exchange rate"
                Me.btnCurrAdd.Text = "Add"
                Me.btnCurrChange.Text = "Change"
                Me.grpDLCateg.Text = "Categories"
                Me.btnDLChange.Text = "Change"
                Me.btnDLReset.Text = "Reset"
                Me.lblDLTimeFormat.Text = "Time format"
                Me.chkDLAutoSelectDigits.Text = "Determine number of selected digits in mileage automatically..."
                Me.lblDLSelectedDigits.Text = "Fixed number of selected digits"
                Me.lblUNMilegae.Text = "Mileage"
                Me.lblUNFuelAmount.Text = "Fuel amount"
                Me.lblUNConsumption.Text = "Consumption"
                Me.btnUNReset.Text = "Reset"

                Me.cmbUNMileage.Items.Clear()
                Me.cmbUNMileage.Items.Add("Kilometers (km)")
                Me.cmbUNMileage.Items.Add("Miles (mi)")

                Me.cmbUNFuelAmount.Items.Add("Liter (l)")
                Me.cmbUNFuelAmount.Items.Add("Gallon US (g-US)")
                Me.cmbUNFuelAmount.Items.Add("Gallon UK (g-UK)")

                Me.cmbUNConsumption.Items.Clear()
                Me.cmbUNConsumption.Items.Add("Liter (l) / 100 km")
                Me.cmbUNConsumption.Items.Add("Liter (l) / 100 Miles (mi)")
                Me.cmbUNConsumption.Items.Add("Gallons-US (g-US) / 100 mi")
                Me.cmbUNConsumption.Items.Add("Gallons-UK (g-UK) / 100 mi")
                Me.cmbUNConsumption.Items.Add("km / Liter (l)")
                Me.cmbUNConsumption.Items.Add("Miles (mi) / Liter (l)")
                Me.cmbUNConsumption.Items.Add("Miles per Gallon-US (mpg-US)")
                Me.cmbUNConsumption.Items.Add("Miles per Gallon-UK (mpg-UK)")

            ' Any language other than English gets the German texts.
            Case Else
                Me.Text = "Optionen"
                Me.btnCancel.Text = "Abbrechen"
                Me.tabGeneral.Text = "Allgemein"
                Me.tabVehicles.Text = "Fahrzeuge"
                Me.tabCurrencies.Text = "Wӓhrungen"
                Me.tabDriverLog.Text = "Fahrtenbuch"
                Me.tabUnits.Text = "Einheiten"
                Me.grpCateg.Text = "Kategorien"
                Me.lblLanguage.Text = "Sprache"
                Me.btnAddCateg.Text = "Hinzufügen"
                Me.btnChangeCateg.Text = "Ӓndern"
                Me.chkSaveNotes.Text = "Bemerkungen speichern und automatisch vorschlagen..."
                Me.chkCarryOverFixCost.Text = "Fixe Kosten wahlweise automatisch übernehmen..."
                Me.btnDeleteNotes.Text = "Zurücksetzen"
                Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                Me.grpNewVehicle.Text = "Neues Fahrzeug..."
                Me.lblNewVehName.Text = "Name"
                Me.lblNewVehMileage.Text = "km-Stand"
                Me.chkNewVehService.Text = "Mitteilung Service"
                Me.lblNewVehLastServ.Text = "Letzter Service (km)"
                Me.lblNewVehServInterv.Text = "Intervall (km)..."
                Me.btnNewVehAdd.Text = "Hinzufügen"
                Me.btnVehChange.Text = "Ӓndern"
                Me.lblCurrDefCurr.Text = "Standardwӓhrung"
                Me.grpCurr.Text = "Wӓhrungen hinzufügen / entfernen"
                Me.lblCurrName.Text = "Name (Kurzzeichen)"
                Me.lblCurrFact.Text = "Umrechnungsfaktor"
                Me.btnCurrAdd.Text = "Hinzufügen"
                Me.btnCurrChange.Text = "Ӓndern"
                Me.grpDLCateg.Text = "Kategorien"
                Me.btnDLChange.Text = "Ӓndern"
                Me.btnDLReset.Text = "Zurücksetzen"
                Me.lblDLTimeFormat.Text = "Zeitformat"
                Me.chkDLAutoSelectDigits.Text = "Anzahl selktierter Digits im km-Stand automatisch ermitteln..."
                Me.lblDLSelectedDigits.Text = "Feste Anzahl selektierter Digits"
                Me.lblUNMilegae.Text = "Wegstrecke"
                Me.lblUNFuelAmount.Text = "Kraftstoffmenge"
                Me.lblUNConsumption.Text = "Verbrauch"
                Me.btnUNReset.Text = "Zurücksetzen"

                Me.cmbUNMileage.Items.Clear()
                Me.cmbUNMileage.Items.Add("Kilometer (km)")
                Me.cmbUNMileage.Items.Add("Meilen (mi)")

                Me.cmbUNFuelAmount.Items.Add("Liter (l)")
                Me.cmbUNFuelAmount.Items.Add("Gallone US (g-US)")
                Me.cmbUNFuelAmount.Items.Add("Gallone UK (g-UK)")

                Me.cmbUNConsumption.Items.Clear()
                Me.cmbUNConsumption.Items.Add("Liter (l) / 100 km")
                Me.cmbUNConsumption.Items.Add("Liter (l) / 100 Meilen (mi)")
                Me.cmbUNConsumption.Items.Add("Gallonen-US (g-US) / 100 mi")
                Me.cmbUNConsumption.Items.Add("Gallonen-UK (g-UK) / 100 mi")
                Me.cmbUNConsumption.Items.Add("km / Liter (l)")
                Me.cmbUNConsumption.Items.Add("Meilen (mi) / Liter (l)")
                Me.cmbUNConsumption.Items.Add("Meilen per Gallone-US (mpg-US)")
                Me.cmbUNConsumption.Items.Add("Meilen per Gallone-UK (mpg-UK)")

        End Select

    End Sub
    ''' <summary>
    ''' swaps Options-object to temporary variable
    ''' </summary>
    ''' <param name="SourceOpt">[IN]; object that should be swapped to temporary options-object</param>
    ''' <param name="TargetOpt">[OUT]; destination options-object</param>
    Private Sub Swap_Options(ByVal SourceOpt As mdlDataInOut.Options, ByRef TargetOpt As mdlDataInOut.Options)

        'transfer options into temporary options
        TargetOpt.Language = SourceOpt.Language
        ' Fields not listed here are not carried into the working copy. A new Options field must
        ' be added here and also to IsChange.
        TargetOpt.SaveNotes = SourceOpt.SaveNotes
        TargetOpt.CarryOverFixCosts = SourceOpt.CarryOverFixCosts
        TargetOpt.DefCurr = SourceOpt.DefCurr
        ' TargetOpt is ByRef so that these assignments reach the caller's variable even when
        ' Options is a value type.
        TargetOpt.DefVehID = SourceOpt.DefVehID
        TargetOpt.UnitMileage = SourceOpt.UnitMileage
        TargetOpt.UnitFuelAmount = SourceOpt.UnitFuelAmount
        TargetOpt.UnitFuelConsumption = SourceOpt.UnitFuelConsumption
        TargetOpt.DriverLogTimeFormat = SourceOpt.DriverLogTimeFormat
        TargetOpt.DriverLogSelectLastDigits = SourceOpt.DriverLogSelectLastDigits
        TargetOpt.DriverLogSelectedDigits = SourceOpt.DriverLogSelectedDigits

    End Sub
    ''' <summary>
    ''' swaps array of Categ (myOwnDataType) to temporary variable
    ''' </summary>
    ''' <param name="SourceCateg">[IN]; array of Categ-dataType that should be swapped to temporary var</param>
    ''' <param name="TargetCateg">[OUT]; temporary variable for swapping categories array to</param>
    Private Sub Swap_Categ(ByVal SourceCateg() As mdlDataInOut.Categ, ByRef TargetCateg() As mdlDataInOut.Categ)

        ' Starting from Nothing keeps entries from an earlier, longer copy from surviving when the
        ' source is shorter.
        TargetCateg = Nothing

        'check whether categories exists yet
        If Not IsNothing(SourceCateg) Then
            ' ReDim Preserve grows the target by one element per pass, so it always ends with the
            ' same upper bound as the source.
            For iCat As Integer = 0 To UBound(SourceCateg)
                'reserve new temp-variable
                ReDim Preserve TargetCateg(iCat)
                'copy main properties
                TargetCateg(iCat).Name = SourceCateg(iCat).Name

                'check whether remarks exists
                If Not IsNothing(SourceCateg(iCat).Remarks) Then
                    'copy remarks to temp
                    For iRe As Integer = 0 To UBound(SourceCateg(iCat).Remarks)
                        ' Remarks are copied element by element, so the copy gets its own array
                        ' instead of sharing the source's array.
                        ReDim Preserve TargetCateg(iCat).Remarks(iRe)
                        TargetCateg(iCat).Remarks(iRe) = SourceCateg(iCat).Remarks(iRe)
                    Next
                Else
                    ' A category without remarks keeps Nothing, so "no remarks" stays distinct
                    ' from an empty list.
                    TargetCateg(iCat).Remarks = Nothing
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' swaps vehicles-table from mainForm to temporary variable
    ''' </summary>
    ''' <param name="TableSource">[IN]; is the vehicles table that should be swapped to the temp variable</param>
    ''' <param name="TableTarget">[OUT]; temporary variable for swapping vehicles</param>
    Private Sub Swap_Vehicles(ByVal TableSource As DataTable, ByRef TableTarget As DataTable)

        Dim iRow As Integer = 0
        Dim myRow As DataRow = Nothing

        'create table
        TableTarget = New DataTable("TempVehicles")
        'create columns
        TableTarget.Columns.Add("ID")
        ' Column order is the contract. Rows are copied by index 0 to 6, and IsChange compares
        ' vehicles by the same positions, so a new column must be added at the end in both places.
        TableTarget.Columns.Add("Name")
        TableTarget.Columns.Add("Mileage")
        TableTarget.Columns.Add("MonServ")
        TableTarget.Columns.Add("MilLastServ")
        TableTarget.Columns.Add("ServInterv")
        TableTarget.Columns.Add("ShowInComparison")
        'set dataType for columns that needed different after filling with data
        TableTarget.Columns(0).DataType = GetType(System.Int32)
        TableTarget.Columns(2).DataType = GetType(System.Int32)
        TableTarget.Columns(3).DataType = GetType(System.Boolean)
        TableTarget.Columns(4).DataType = GetType(System.Int32)
        TableTarget.Columns(5).DataType = GetType(System.Int32)
        TableTarget.Columns(6).DataType = GetType(System.Boolean)

        ' A Nothing or empty source still yields an empty table with the full schema, never
        ' Nothing. IsChange's IsNothing test then sees a table on the temporary side.
        If Not IsNothing(TableSource) Then

            'check whether table contains any data at all
            If TableSource.Rows.Count > 0 Then

                'copy vehicles table into target
                For iRow = 0 To TableSource.Rows.Count - 1

                    'create new row from dataset
                    myRow = TableTarget.NewRow

                    'setup row
                    myRow(0) = TableSource.Rows(iRow)(0)
                    ' Assigning converts each value to the column type set above. A source value
                    ' that can't be converted to Int32 or Boolean raises an error here.
                    myRow(1) = TableSource.Rows(iRow)(1)
                    myRow(2) = TableSource.Rows(iRow)(2)
                    myRow(3) = TableSource.Rows(iRow)(3)
                    myRow(4) = TableSource.Rows(iRow)(4)
                    myRow(5) = TableSource.Rows(iRow)(5)
                    myRow(6) = TableSource.Rows(iRow)(6)

                    'add row to table
                    TableTarget.Rows.Add(myRow)

                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' swaps categories from driver's log variable to temp-variable
    ''' </summary>
    ''' <param name="FromTableToTempVar">determines direction for swapping: 'TRUE' -> from driver's log table into temp-variable, 'FALSE' -> from temp-variable into driver's log table</param>
    Private Sub Swap_DLCateg(ByVal FromTableToTempVar As Boolean)

        ' Without a driver's log table nothing happens in either direction, and TempDLCateg keeps
        ' whatever it held before.
        If Not IsNothing(mdlDataInOut.TableDriverLog) Then
            If FromTableToTempVar Then
                'from table to temp.
                'setup temp-variable
                ReDim TempDLCateg(1)

                'check whether table has correct number of columns
                If mdlDataInOut.TableDriverLog.Columns.Count = 10 Then
                    'transfer values from table to temp. variable
                    TempDLCateg(0) = mdlDataInOut.TableDriverLog.Columns(8).Caption
                    TempDLCateg(1) = mdlDataInOut.TableDriverLog.Columns(9).Caption
                End If
            Else
                'from temp. to table
                'check whether temp. variable already had been setup
                If Not IsNothing(TempDLCateg) Then
                    'check number of categories in temp. variable
                    If UBound(TempDLCateg) = 1 Then
                        'check whether table has correct number of columns
                        If mdlDataInOut.TableDriverLog.Columns.Count = 10 Then
                            'transfer values from temp-variable to table
                            mdlDataInOut.TableDriverLog.Columns(8).Caption = TempDLCateg(0)
                            mdlDataInOut.TableDriverLog.Columns(9).Caption = TempDLCateg(1)
                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' checks whether anything in the options had ben changed
    ''' </summary>
    ''' <returns>-TRUE- -> indicates user changes; -FALSE- -> no changes done by user</returns>
    Private Function IsChange() As Boolean

        Dim iCateg_1 As Integer = 0

        'set default return value
        IsChange = False

        ' A changed language reports a change at once and skips every other comparison.
        If mdlDataInOut.MainOptions.Language <> TempOptions.Language Then
            'check language
            IsChange = True
        Else
            ' Categories are compared only when a working copy exists. A missing copy counts as
            ' unchanged.
            If Not IsNothing(TempCategories) Then
                'check whether there had been changed category names
                If Not IsNothing(mdlDataInOut.Categories) Then
                    ' Categories are compared by position and by Name only, so reordering counts
                    ' as a change and remarks do not.
                    If UBound(TempCategories) = UBound(mdlDataInOut.Categories) Then
                        For iCateg_1 = 0 To UBound(TempCategories)
                            If TempCategories(iCateg_1).Name <> mdlDataInOut.Categories(iCateg_1).Name Then
                                'changes had been done
                                IsChange = True
                                Exit Function
                            End If
                        Next
                    Else
                        IsChange = True
                        Exit Function
                    End If
                Else
                    ' The working copy has categories but the main data has none.
                    IsChange = True
                    Exit Function
                End If
            End If

            'check notes-options
            If TempOptions.SaveNotes <> mdlDataInOut.MainOptions.SaveNotes Then
                'changes had been done
                IsChange = True
            ElseIf TempOptions.CarryOverFixCosts <> mdlDataInOut.MainOptions.CarryOverFixCosts Then
                'changes had been done
                IsChange = True
            ElseIf mdlDataInOut.MainOptions.DefVehID <> TempOptions.DefVehID Then
                'changes had been done
                IsChange = True
            ElseIf IsNothing(TempTableVehicles) <> IsNothing(mdlDataInOut.TableVehicles) Then
                'changes had been done
                IsChange = True
            Else
                ' VB's And evaluates both IsNothing calls, which is harmless here because neither
                ' side is dereferenced.
                If Not IsNothing(TempTableVehicles) And Not IsNothing(mdlDataInOut.TableVehicles) Then
                    'check whether number of rows had been changed
                    If TempTableVehicles.Rows.Count <> mdlDataInOut.TableVehicles.Rows.Count Then
                        'changes had been done
                        IsChange = True
                        Exit Function
                    Else
                        For iVeh As Integer = 0 To TempTableVehicles.Rows.Count - 1
                            ' Vehicles are compared cell by cell at the same row position, so
                            ' reordering rows also counts as a change.
                            If TempTableVehicles.Rows(iVeh)(0) <> mdlDataInOut.TableVehicles.Rows(iVeh)(0) _
                                Or TempTableVehicles.Rows(iVeh)(1) <> mdlDataInOut.TableVehicles.Rows(iVeh)(1) _
                                Or TempTableVehicles.Rows(iVeh)(2) <> mdlDataInOut.TableVehicles.Rows(iVeh)(2) _
                                Or TempTableVehicles.Rows(iVeh)(3) <> mdlDataInOut.TableVehicles.Rows(iVeh)(3) _
                                Or TempTableVehicles.Rows(iVeh)(4) <> mdlDataInOut.TableVehicles.Rows(iVeh)(4) _
                                Or TempTableVehicles.Rows(iVeh)(5) <> mdlDataInOut.TableVehicles.Rows(iVeh)(5) _
                                Or TempTableVehicles.Rows(iVeh)(6) <> mdlDataInOut.TableVehicles.Rows(iVeh)(6) Then
                                'something had been changed in vehicles table
                                'changes had been done
                                IsChange = True
                                Exit Function
                            End If
                        Next
                    End If
                Else
                    IsChange = True
                    Exit Function
                End If

                ' The default currency is compared by name only.
                If mdlDataInOut.MainOptions.DefCurr.Name <> TempOptions.DefCurr.Name Then
                    'changes had been done
                    IsChange = True
                Else
                    If Not IsNothing(TempCurrencies) And Not IsNothing(mdlDataInOut.Currencies) Then
                        'both contain data
                        'check whether number of currencies had been changed
                        If UBound(TempCurrencies) <> UBound(mdlDataInOut.Currencies) Then
                            'if yes, then changes had been done
                            IsChange = True
                            Exit Function
                        Else
                            'number of currencies is equal, check whether something had been changed
                            For iCurr As Integer = 0 To UBound(TempCurrencies)
                                ' Currencies are compared by position on Name, Faktor and Datum.
                                If TempCurrencies(iCurr).Name <> mdlDataInOut.Currencies(iCurr).Name _
                                    Or TempCurrencies(iCurr).Faktor <> mdlDataInOut.Currencies(iCurr).Faktor _
                                    Or TempCurrencies(iCurr).Datum <> mdlDataInOut.Currencies(iCurr).Datum Then
                                    'something had been changed
                                    'changes had been done
                                    IsChange = True
                                    Exit Function
                                End If
                            Next
                        End If
                    End If

                    ' Driver's log captions are compared only under the same shape rule as
                    ' Swap_DLCateg, exactly two entries and ten columns.
                    If Not IsNothing(TempDLCateg) And Not IsNothing(mdlDataInOut.TableDriverLog) Then
                        'driver's log-options must be checked...
                        'check whether user modifactions had been carried out
                        If UBound(TempDLCateg) = 1 And mdlDataInOut.TableDriverLog.Columns.Count = 10 Then
                            For i As Integer = 0 To 1
                                'check values in temp-variable whether they differ from the table
                                If TempDLCateg(i) <> mdlDataInOut.TableDriverLog.Columns(i + 8).Caption Then
                                    'changes had been done
                                    IsChange = True
                                    Exit Function
                                End If
                            Next
                        End If
                    End If

                    ' The ElseIf chain stops at the first differing setting, and any single
                    ' difference is enough.
                    If TempOptions.DriverLogTimeFormat <> mdlDataInOut.MainOptions.DriverLogTimeFormat Then
                        'changes had been done
                        IsChange = True
                    ElseIf TempOptions.DriverLogSelectLastDigits <> mdlDataInOut.MainOptions.DriverLogSelectLastDigits Then
                        'changes had been done
                        IsChange = True
                    ElseIf TempOptions.DriverLogSelectedDigits <> mdlDataInOut.MainOptions.DriverLogSelectedDigits Then
                        'changes had been done
                        IsChange = True
                    ElseIf TempOptions.UnitMileage <> mdlDataInOut.MainOptions.UnitMileage Then
                        'changes had been done
                        IsChange = True
                    ElseIf TempOptions.UnitFuelAmount <> mdlDataInOut.MainOptions.UnitFuelAmount Then
                        'changes had been done
                        IsChange = True
                    ElseIf TempOptions.UnitFuelConsumption <> mdlDataInOut.MainOptions.UnitFuelConsumption Then
                        'changes had been done
                        IsChange = True
                    End If
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' shows categories-array in listbox for notes/remarks
    ''' </summary>
    Private Sub Show_CategOptions()

        Dim iCateg As Integer = 0

        'empty listbox for notes/remarks
        Me.lstCateg.Items.Clear()

        'check whether temp-variable contains any data
        If Not IsNothing(TempCategories) Then
            'loop through temp-variable and put categories into listbox
            For iCateg = 0 To UBound(TempCategories)
                ' Names go in array order, so a list index matches the index in TempCategories.
                Me.lstCateg.Items.Add(TempCategories(iCateg).Name)
            Next

            'set first listitem as selected in types-listbox
            Me.lstCateg.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' shows categories array in listbox of driver's log-tab
    ''' </summary>
    Private Sub Show_CategDriverLog()

        Dim iDL_Categ As Integer = 0

        'empty listbox
        Me.lstDLCateg.Items.Clear()

        If Not IsNothing(TempDLCateg) Then
            'check whether temp variable contains any dataset
            'loop through temp-variable and put all categories to listbox
            For iDL_Categ = 0 To UBound(TempDLCateg)
                ' The order matches TempDLCateg, which btnDLChange_Click relies on when it writes
                ' back by SelectedIndex.
                Me.lstDLCateg.Items.Add(TempDLCateg(iDL_Categ))
            Next

            'set first categname as selected item in listbox
            Me.lstDLCateg.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' swaps data from Waehr-datatype (myOwnDataType) to temporary variable
    ''' </summary>
    ''' <param name="Waehr_1">[IN]; source variable</param>
    ''' <param name="Waehr_2">[OUT]; target-variable for swapped array</param>
    Private Sub Swap_Currencies(ByVal Waehr_1() As mdlDataInOut.Waehr, ByRef Waehr_2() As mdlDataInOut.Waehr)

        'reset temp variable
        Waehr_2 = Nothing

        ' Waehr_1 must not be Nothing, because UBound raises an error on Nothing.
        For iWae As Integer = 0 To UBound(Waehr_1)
            'reserve new variable
            ReDim Preserve Waehr_2(iWae)
            'copy properties into temp variable
            Waehr_2(iWae).Name = Waehr_1(iWae).Name
            ' Name, Faktor and Datum are the fields IsChange compares, so all three must be
            ' copied.
            Waehr_2(iWae).Faktor = Waehr_1(iWae).Faktor
            Waehr_2(iWae).Datum = Waehr_1(iWae).Datum
        Next

    End Sub
End Class
