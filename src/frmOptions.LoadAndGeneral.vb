' Runs the options dialog as an edit-and-commit session. Load hands the main options, categories,
' currencies, vehicles and driver-log categories to Swap_* with the main data first and the Temp*
' copies second, then fills the controls from the Temp* values. The handlers here change only
' those Temp* values, with one exception: deleting the notes history replaces TableNotes at once.
' OK repeats the Swap_* calls with the arguments reversed when IsChange reports edits and the user
' confirms, then deletes cost files of removed vehicles; Cancel, or answering No, closes without
' that step.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer = 0

        SetLanguage_frmOptions()

        ' Main values come first here and second in btnOK_Click, so every edit in this form acts
        ' on the Temp* copies until the user confirms.
        Swap_Options(MainOptions, TempOptions)
        Swap_Categ(Categories, TempCategories)
        Swap_Currencies(Currencies, TempCurrencies)
        Swap_Vehicles(TableVehicles, TempTableVehicles)

        ' The flag is True here and False in btnOK_Click, matching the reversed argument order of
        ' the other Swap_* calls.
        Swap_DLCateg(True)
        'Spracheinstellungen

        cmbLanguage.Items.Clear()
        ' The items are the language names the message branches compare against, so
        ' TempOptions.Language must hold one of these exact strings for a match.
        cmbLanguage.Items.Add("Deutsch")
        cmbLanguage.Items.Add("English")
        cmbLanguage.Text = TempOptions.Language


        'Kategorieneinstellungen
        btnCategABC.Image = imgOptions.Images(0)
        ' Show_CategOptions fills the category list from TempCategories; it is called again after
        ' every category edit below to rebuild that list.
        Show_CategOptions()

        'Einstellungen für das Umgang mit Notizen
        chkSaveNotes.Checked = TempOptions.SaveNotes

        'Einstellungen für die Übernahme von Fixkosten der Vorperiode
        chkCarryOverFixCost.Checked = TempOptions.CarryOverFixCosts

        'Fahrzeugeinstellungen
        Show_Vehicles()

        ' The service fields start unchecked and disabled; setting Checked to False when it
        ' already is raises no CheckedChanged event, so the enabled states are set explicitly
        ' here.
        chkNewVehService.Checked = False
        lblNewVehLastServ.Enabled = False
        txtNewVehLastServ.Enabled = False
        lblNewVehServInterv.Enabled = False
        txtNewVehServiceMil.Enabled = False

        'Währungseinstellungen
        Show_Curr()

        'Einstellungen für das Fahrtenbuch
        Show_CategDriverLog()

        cmbDLTimeFormat.Items.Clear()

        ' Each item shows the current time in one format, so the stored index picks the format: 0
        ' is 24-hour "HH:mm", 1 is 12-hour with the AM/PM designator. At 14:05 the items read
        ' "14:05" and "02:05" plus the culture's PM designator.
        cmbDLTimeFormat.Items.Add(Format(Now(), "HH:mm"))
        cmbDLTimeFormat.Items.Add(Format(Now(), "hh:mm tt"))

        ' A stored value other than -1, 0 or 1 makes this assignment throw
        ' ArgumentOutOfRangeException.
        cmbDLTimeFormat.SelectedIndex = TempOptions.DriverLogTimeFormat
        chkDLAutoSelectDigits.Checked = TempOptions.DriverLogSelectLastDigits

        ' The handler is called directly because assigning Checked its existing value raises no
        ' event, so the controls that handler sets up are still brought in line at load.
        chkDLAutoSelectDigits_CheckedChanged(sender, e)

        ' Maximum is set before Value because a NumericUpDown throws when Value is outside
        ' Minimum..Maximum; a stored digit count above 7 would throw here.
        nudDLSelectedDigits.Maximum = 7
        nudDLSelectedDigits.Value = TempOptions.DriverLogSelectedDigits

        'Einheiteneinstellungen
        If cmbUNMileage.Items.Count >= TempOptions.UnitMileage Then cmbUNMileage.SelectedIndex = TempOptions.UnitMileage
        ' Each unit combo is given the stored index only when its item count is at least that
        ' value; otherwise its current selection is left as it is.
        If cmbUNFuelAmount.Items.Count >= TempOptions.UnitFuelAmount Then cmbUNFuelAmount.SelectedIndex = TempOptions.UnitFuelAmount
        If cmbUNConsumption.Items.Count >= TempOptions.UnitFuelConsumption Then cmbUNConsumption.SelectedIndex = TempOptions.UnitFuelConsumption
    End Sub

    ''' <summary>
    ''' Closing here skips the commit in btnOK_Click, so edits stay in the Temp* copies only, and
    ''' the next load copies them again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim j As MsgBoxResult
        Dim i As Integer
        Dim strFilePath As String = ""

        j = 0
        i = 0


        ' The question uses MainOptions.Language, the saved language, not a language just picked
        ' in cmbLanguage.
        If IsChange() Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    j = MsgBox("Mӧchten Sie die Ӓnderungen speichern?", MsgBoxStyle.YesNo, MsgTitle)
                Case "English"
                    j = MsgBox("Do you want to save the changes?", MsgBoxStyle.YesNo, MsgTitle)
                Case Else
                    j = MsgBox("Mӧchten Sie die Ӓnderungen speichern?", MsgBoxStyle.YesNo, MsgTitle)
            End Select
            If j = MsgBoxResult.Yes Then
                Swap_Options(TempOptions, MainOptions)
                Swap_Categ(TempCategories, Categories)
                Swap_Currencies(TempCurrencies, Currencies)
                Swap_Vehicles(TempTableVehicles, TableVehicles)

                ' The Temp* copies go back to the main data only on Yes; on No the form closes and
                ' the edits are dropped.
                Swap_DLCateg(False)

                ' Each removed vehicle ID names two cost files: for ID 3 they are HomePfad &
                ' "Costs\3_exp.csv" and HomePfad & "Costs\3_carry_over_exp.csv". File.Delete
                ' raises no error when a file is absent.
                If Not IsNothing(RemoveVehID) Then
                    For i = 0 To UBound(RemoveVehID)
                        strFilePath = HomePfad & "Costs\" & RemoveVehID(i) & "_exp.csv"
                        System.IO.File.Delete(strFilePath)

                        strFilePath = HomePfad & "Costs\" & RemoveVehID(i) & "_carry_over_exp.csv"
                        System.IO.File.Delete(strFilePath)

                        ' This runs after Swap_Options has written TempOptions into MainOptions;
                        ' resetting the default vehicle earlier would be overwritten by that step.
                        ' -1 marks that no default vehicle is set.
                        If RemoveVehID(i) = MainOptions.DefVehID Then MainOptions.DefVehID = -1
                    Next i
                End If

            End If
        End If

        Me.Close()

    End Sub

    'Einstellungen für die Sprache
    Private Sub cmbLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLanguage.SelectedIndexChanged

        ' Only the Temp copy changes; messages keep using MainOptions.Language until the options
        ' are committed.
        TempOptions.Language = cmbLanguage.Text


    End Sub

    'Einstellungen für die Kategorien
    Private Sub btnCategABC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCategABC.Click
        ' Each click reverses the sort direction held in Order_Categ and shows the matching image:
        ' index 1 when Order_Categ becomes True, index 0 when it becomes False.
        If Order_Categ = True Then
            Sort_Categ_Alphabet(False, TempCategories)
            btnCategABC.Image = imgOptions.Images(0)
            Order_Categ = False
        Else
            Sort_Categ_Alphabet(True, TempCategories)
            btnCategABC.Image = imgOptions.Images(1)
            Order_Categ = True
        End If
        Show_CategOptions()
    End Sub
    Private Sub btnAddCateg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCateg.Click
        Dim frmChangeName As frmMiscChangeName = New frmMiscChangeName
        Dim i As Integer
        Dim exists As Boolean

        i = 0
        exists = False

        frmChangeName.ShowDialog()

        ' An empty ItemName from the dialog leaves the categories unchanged, and the list is only
        ' redrawn.
        If frmChangeName.ItemName <> "" Then
            ' The array grows by one only for a new name: with four categories (UBound 3) it is
            ' resized to UBound 4 and the name goes into index 4. A Nothing array becomes a
            ' one-element array instead.
            If Not IsNothing(TempCategories) Then
                For i = 0 To UBound(TempCategories)
                    If TempCategories(i).Name = frmChangeName.ItemName Then
                        exists = True
                        Exit For
                    End If
                Next i

                If Not exists Then
                    ReDim Preserve TempCategories(UBound(TempCategories) + 1)
                End If
            Else
                ReDim TempCategories(0)
            End If
            If Not exists Then
                TempCategories(UBound(TempCategories)).Name = frmChangeName.ItemName
                ' A new category starts with no remarks.
                TempCategories(UBound(TempCategories)).Remarks = Nothing

            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Die Kategorie '" & frmChangeName.ItemName & "' existiert bereits.", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("The category '" & frmChangeName.ItemName & "' already exists.", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Die Kategorie '" & frmChangeName.ItemName & "' existiert bereits.", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            End If
        End If
        Show_CategOptions()

    End Sub
    Private Sub btnChangeCateg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeCateg.Click
        Dim frmChangeName As frmMiscChangeName = New frmMiscChangeName
        Dim i As Integer
        Dim exists As Boolean

        i = 0
        exists = False

        If lstCateg.Items.Count > 0 Then
            If lstCateg.SelectedIndex > -1 Then
                ' The protected fuel category name follows the saved language: "Fuel" for English,
                ' "Tanken" for German and for any other value.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        If lstCateg.SelectedItem = "Tanken" Then
                            MsgBox("Die Kategorie 'Tanken' kann nicht geӓndert werden!", MsgBoxStyle.OkOnly, MsgTitle)
                            Exit Sub
                        End If
                    Case "English"
                        If lstCateg.SelectedItem = "Fuel" Then
                            MsgBox("The category 'Fuel' cannot be changed!", MsgBoxStyle.OkOnly, MsgTitle)
                            Exit Sub
                        End If
                    Case Else
                        If lstCateg.SelectedItem = "Tanken" Then
                            MsgBox("Die Kategorie 'Tanken' kann nicht geӓndert werden!", MsgBoxStyle.OkOnly, MsgTitle)
                            Exit Sub
                        End If

                End Select

                frmChangeName.DefaultItemName = lstCateg.SelectedItem
                frmChangeName.ShowDialog()

                ' List positions are used directly as TempCategories indices, which relies on
                ' Show_CategOptions listing the categories in array order.
                If UBound(TempCategories) >= lstCateg.SelectedIndex Then
                    If frmChangeName.ItemName <> "" Then
                        For i = 0 To UBound(TempCategories)
                            ' The entry being renamed is skipped, so confirming its own current
                            ' name counts as a rename and not as a duplicate.
                            If i <> lstCateg.SelectedIndex Then
                                If TempCategories(i).Name = frmChangeName.ItemName Then
                                    exists = True
                                    Exit For
                                End If
                            End If
                        Next i

                        If Not exists Then
                            TempCategories(lstCateg.SelectedIndex).Name = frmChangeName.ItemName
                        Else
                            Select Case MainOptions.Language
                                Case "Deutsch"
                                    MsgBox("Die Kategorie '" & frmChangeName.ItemName & "' existiert bereits an anderer Stelle in der Liste. Ӓnderung nicht mӧglich.", MsgBoxStyle.OkOnly, MsgTitle)
                                Case "English"
                                    MsgBox("The category '" & frmChangeName.ItemName & "' already exists at another location in the list. Change not possible.", MsgBoxStyle.OkOnly, MsgTitle)
                                Case Else
                                    MsgBox("Die Kategorie '" & frmChangeName.ItemName & "' existiert bereits an anderer Stelle in der Liste. Ӓnderung nicht mӧglich.", MsgBoxStyle.OkOnly, MsgTitle)
                            End Select
                        End If
                    End If
                End If
                Show_CategOptions()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a new array holding every category that is not selected, and keeps the fuel category
    ''' even when it is selected. Example: five categories with indices 1 and 3 selected, where 3 is
    ''' "Fuel" under English, leave 0, 2, 3 and 4, with one message shown.
    ''' </summary>
    Private Sub btnDeleteCateg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCateg.Click
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim removed As Integer = -1

        Dim NewCat() As Categ = Nothing
        Dim delete As Boolean
        Dim OldCat() As Categ = Nothing

        delete = False

        If Not IsNothing(lstCateg.SelectedIndices) Then
            If lstCateg.SelectedIndices.Count > 0 Then
                For i = 0 To UBound(TempCategories)
                    delete = False
                    For j = 0 To lstCateg.SelectedIndices.Count - 1
                        If i = lstCateg.SelectedIndices(j) Then
                            ' Both comparisons are evaluated because And and Or do not
                            ' short-circuit; only German "Tanken" and English "Fuel" are matched.
                            If (TempCategories(i).Name = "Tanken" And MainOptions.Language = "Deutsch") Or (TempCategories(i).Name = "Fuel" And MainOptions.Language = "English") Then
                                Select Case MainOptions.Language
                                    Case "Deutsch"
                                        MsgBox("Die Kategorie 'Tanken' kann nicht gelӧscht werden!", MsgBoxStyle.OkOnly, MsgTitle)
                                    Case "English"
                                        MsgBox("The category 'Fuel' cannot be deleted!", MsgBoxStyle.OkOnly, MsgTitle)
                                    Case Else
                                        MsgBox("Die Kategorie 'Tanken' kann nicht gelӧscht werden!", MsgBoxStyle.OkOnly, MsgTitle)
                                End Select
                                delete = False
                            Else
                                delete = True
                            End If
                            Exit For
                        End If
                    Next j

                    If Not (delete) Then
                        If IsNothing(NewCat) Then
                            ReDim NewCat(0)
                        Else
                            ReDim Preserve NewCat(UBound(NewCat) + 1)
                        End If

                        NewCat(UBound(NewCat)).Name = TempCategories(i).Name
                        If Not IsNothing(TempCategories(i).Remarks) Then
                            ' Remarks are copied element by element into a newly sized array, so
                            ' each kept category in NewCat gets its own remarks array.
                            ReDim Preserve NewCat(UBound(NewCat)).Remarks(UBound(TempCategories(i).Remarks))
                            For k = 0 To UBound(TempCategories(i).Remarks)
                                NewCat(UBound(NewCat)).Remarks(k) = TempCategories(i).Remarks(k)
                            Next k
                        Else
                            NewCat(UBound(NewCat)).Remarks = Nothing
                        End If

                    End If

                Next i

                ' If every category was deleted, NewCat is still Nothing when it is passed on
                ' here.
                Swap_Categ(NewCat, TempCategories)

                Show_CategOptions()

            End If
        End If
    End Sub
    Private Sub btnCategUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCategUp.Click
        ' The second argument picks the direction: True here moves up, False in btnCategDown_Click
        ' moves down.
        MoveCateg(TempCategories, True)
    End Sub
    Private Sub btnCategDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCategDown.Click
        MoveCateg(TempCategories, False)
    End Sub

    'Einstellungen für den Umgang mit den Notizen
    Private Sub chkSaveNotes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveNotes.CheckedChanged
        TempOptions.SaveNotes = chkSaveNotes.Checked

    End Sub
    Private Sub btnDeleteNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteNotes.Click
        Dim i As Integer = 0

        Dim msr As MsgBoxResult = 0

        ' The prompt appears only when the table has rows; an empty or missing table is left
        ' alone.
        If Not IsNothing(TableNotes) Then
            If TableNotes.Rows.Count > 0 Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        msr = MsgBox("Mӧchten Sie die gesamte Historie der Bemerkungen undwiderruflich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                    Case "English"
                        msr = MsgBox("Do you want to delete the history of all notes for good?", MsgBoxStyle.YesNo, MsgTitle)
                    Case Else
                        msr = MsgBox("Mӧchten Sie die gesamte Historie der Bemerkungen undwiderruflich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                End Select
                If msr = MsgBoxResult.Yes Then
                    ' The new empty table keeps the same name and the two string columns, and it
                    ' takes effect at once, so Cancel does not bring the old notes back.
                    TableNotes = New DataTable("Bemerkungen")
                    TableNotes.Columns.Add("Feldname", GetType(String))
                    TableNotes.Columns.Add("Stichwoerter", GetType(String))
                End If
            End If
        End If

    End Sub

    'Einstellungen für die Übernahme von Fixkosten
    Private Sub chkCarryOverFixCost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCarryOverFixCost.CheckedChanged
        ' Like the other options, this only changes TempOptions until the form is confirmed with
        ' OK.
        TempOptions.CarryOverFixCosts = chkCarryOverFixCost.Checked

    End Sub

    'Einstellungen für die Fahrzeuge
    Private Sub txtNewVehName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewVehName.KeyPress
        ' Enter walks through the new-vehicle inputs: from the name to the mileage field, then
        ' from mileage straight to adding the vehicle.
        If e.KeyChar = Chr(13) Then
            txtNewVehMil.Focus()
        End If
    End Sub
    Private Sub chkNewVehService_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNewVehService.CheckedChanged
        ' The last-service and interval inputs are usable only while the service checkbox is
        ' ticked.
        If chkNewVehService.Checked Then
            lblNewVehLastServ.Enabled = True
            txtNewVehLastServ.Enabled = True
            lblNewVehServInterv.Enabled = True
            txtNewVehServiceMil.Enabled = True
        Else
            lblNewVehLastServ.Enabled = False
            txtNewVehLastServ.Enabled = False
            lblNewVehServInterv.Enabled = False
            txtNewVehServiceMil.Enabled = False
        End If

    End Sub
    Private Sub txtNewVehMil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewVehMil.KeyPress
        If e.KeyChar = Chr(13) Then
            ' The KeyPress arguments are passed on as the click handler's EventArgs.
            btnNewVehAdd_Click(sender, e)
        End If
    End Sub
    Private Sub txtNewVehMil_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewVehMil.TextChanged
        Dim strs As Integer
        Dim str As String

        strs = txtNewVehMil.SelectionStart
        str = txtNewVehMil.Text

        ' Kontr_TextBox_Integer receives the text and caret position, and the values it leaves are
        ' written back to the box.
        Kontr_TextBox_Integer(str, strs)

        txtNewVehMil.Text = str
        ' Assigning Text moves the caret to the start, so the saved position is put back
        ' afterwards to keep typing in place.
        txtNewVehMil.SelectionStart = strs
    End Sub
    Private Sub txtNewVehLastServ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewVehLastServ.KeyPress
        If e.KeyChar = Chr(13) Then
            txtNewVehServiceMil.Focus()
        End If
    End Sub
    Private Sub txtNewVehLastServ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewVehLastServ.TextChanged
        Dim strs As Integer
        Dim str As String

        strs = txtNewVehLastServ.SelectionStart
        str = txtNewVehLastServ.Text

        ' The same integer check as for the mileage field, applied to the last-service mileage.
        Kontr_TextBox_Integer(str, strs)

        txtNewVehLastServ.Text = str
        txtNewVehLastServ.SelectionStart = strs

    End Sub
    Private Sub txtNewVehServiceMil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewVehServiceMil.KeyPress
        ' Enter in the interval field adds the vehicle, the same as Enter in the mileage field.
        If e.KeyChar = Chr(13) Then
            btnNewVehAdd_Click(sender, e)
        End If
    End Sub
    Private Sub txtNewVehServiceMil_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewVehServiceMil.TextChanged
        Dim strs As Integer
        Dim str As String

        strs = txtNewVehServiceMil.SelectionStart
        str = txtNewVehServiceMil.Text

        ' The same integer check and caret restore as for the other mileage fields.
        Kontr_TextBox_Integer(str, strs)

        txtNewVehServiceMil.Text = str
        txtNewVehServiceMil.SelectionStart = strs

    End Sub

End Class
