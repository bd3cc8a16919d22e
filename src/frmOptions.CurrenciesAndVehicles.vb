' Manages the Options form's working copies of the currency list and the vehicle table, and all
' edits here change only those copies. TempCurrencies is an array whose entry at index 0 is the
' base currency, which cannot be changed or removed; lstCurr mirrors it index for index. Each rate
' is stored as the EUR value of one unit. Vehicles live in the DataTable TempTableVehicles and are
' shown in dgvVehicles through Show_Vehicles, while Show_Curr redraws lstCurr after each change.
' IDs of deleted vehicles are collected in RemoveVehID. Every message is chosen by
' MainOptions.Language, and any language other than English gets the German text.
Imports CarOrganizer_30.mdlCheckFunctions
Imports CarOrganizer_30.mdlDataInOut

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    
    ''' <summary>
    ''' Validates the name and factor boxes, appends a new entry to TempCurrencies stamped with
    ''' today's date, then redraws the list and clears both inputs. It is also called from the Enter
    ''' key in the factor box.
    ''' </summary>
    Private Sub btnCurrAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCurrAdd.Click

#Region "Manual Currency Input"

        Dim CurrID As Integer = 0

        ' EUR is refused by name because it is the base currency. Both boxes are cleared so that
        ' typing starts over.
        If txtCurrName.Text = "EUR" Then
            Select Case MainOptions.Language
                Case "Deutsch" : MsgBox("EUR ist die Basiswährung und kann nicht ersetzt werden!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English" : MsgBox("EUR is the base currency and cannot be replaced!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else : MsgBox("EUR ist die Basiswährung und kann nicht ersetzt werden!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
            txtCurrName.Clear()
            txtCurrFact.Clear()
            txtCurrName.Focus()
            Exit Sub
        End If

        ' Focus goes to the first empty box, the name box before the factor box.
        If txtCurrName.Text = "" Or txtCurrFact.Text = "" Then
            Select Case MainOptions.Language
                Case "Deutsch" : MsgBox("Eingabe für die neue Währung ist unvollständig!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English" : MsgBox("The entered data is incomplete!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else : MsgBox("Eingabe für die neue Währung ist unvollständig!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
            If txtCurrName.Text = "" Then
                txtCurrName.Focus()
            Else
                txtCurrFact.Focus()
            End If
            Exit Sub
        End If

        'Double check if currency already exists
        If Not IsNothing(TempCurrencies) Then
            ' Names are compared exactly, so "usd" and "USD" count as different currencies.
            For CurrID = 0 To UBound(TempCurrencies)
                If TempCurrencies(CurrID).Name = txtCurrName.Text Then
                    Select Case MainOptions.Language
                        Case "Deutsch" : MsgBox("Die Wӓhrung ist bereits vorhanden!", MsgBoxStyle.OkOnly, MsgTitle)
                        Case "English" : MsgBox("The entered currency already exists!", MsgBoxStyle.OkOnly, MsgTitle)
                        Case Else : MsgBox("Die Wӓhrung ist bereits vorhanden!", MsgBoxStyle.OkOnly, MsgTitle)
                    End Select
                    txtCurrName.Focus()
                    Exit Sub
                End If
            Next
        End If

        ' The array grows by one and the new entry takes the last slot. For example, with UBound 2
        ' the array becomes 0 to 3 and the new currency goes in slot 3, which keeps it
        ' index-aligned with the list after Show_Curr.
        ReDim Preserve TempCurrencies(0 To UBound(TempCurrencies) + 1)
        TempCurrencies(UBound(TempCurrencies)).Name = txtCurrName.Text
        TempCurrencies(UBound(TempCurrencies)).Faktor = CSng(txtCurrFact.Text)
        TempCurrencies(UBound(TempCurrencies)).Datum = Today.Date

        Show_Curr()

        txtCurrName.Text = ""
        txtCurrFact.Text = ""

#End Region

    End Sub
    Private Sub btnCurrChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCurrChange.Click

        Dim ChangeCurr As New frmMiscChangeValue

        ' Index 0, the base currency, is excluded, and the upper bound check guards against the
        ' list and the array getting out of step.
        If lstCurr.SelectedIndex > 0 And UBound(TempCurrencies) >= lstCurr.SelectedIndex Then
            Select Case MainOptions.Language
                Case "Deutsch" : ChangeCurr.Titel = "Umrechnungsfaktor für " & TempCurrencies(lstCurr.SelectedIndex).Name
                Case "English" : ChangeCurr.Titel = "Exchange rate for " & TempCurrencies(lstCurr.SelectedIndex).Name
                Case Else : ChangeCurr.Titel = "Umrechnungsfaktor für " & TempCurrencies(lstCurr.SelectedIndex).Name
            End Select

            ' The current rate is handed to the dialog as its starting value. After ShowDialog
            ' returns, ItemValue holds the user's entry.
            ChangeCurr.DefaultItemValue = TempCurrencies(lstCurr.SelectedIndex).Faktor
            ChangeCurr.ShowDialog()

            ' Datum is updated and the list refreshed only when the rate actually changed; Cancel
            ' leaves ItemValue empty and keeps the rate.
            If ChangeCurr.ItemValue <> "" AndAlso TempCurrencies(lstCurr.SelectedIndex).Faktor <> ChangeCurr.ItemValue Then
                TempCurrencies(lstCurr.SelectedIndex).Faktor = ChangeCurr.ItemValue
                TempCurrencies(lstCurr.SelectedIndex).Datum = Today
                ' Show_Curr clears the list, so the selection is put back; selecting it again
                ' runs the selection handler, which shows the new rate in the overview label.
                Dim SelIndex As Integer = lstCurr.SelectedIndex
                Show_Curr()
                lstCurr.SelectedIndex = SelIndex
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the selected rate in the form "1 NAME = 0.0000 EUR". For index 0 it shows a
    ''' base-currency note instead, and with no selection (index -1) the label stays empty.
    ''' </summary>
    Private Sub lstCurr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCurr.SelectedIndexChanged

#Region "Show Overview of selected item into Faktor value"

        Dim CurrText As String = ""
        Dim CurrFakto As Single = 0

        lblCurrOverview.Text = ""

        If lstCurr.SelectedIndex > 0 Then
            CurrText = TempCurrencies(lstCurr.SelectedIndex).Name
            CurrFakto = TempCurrencies(lstCurr.SelectedIndex).Faktor

            ' The format has four fixed decimals, so a factor of 1.5 is shown as "1 USD = 1.5000
            ' EUR".
            lblCurrOverview.Text = "1 " & CurrText & " = " & Format(CurrFakto, "0.0000") & " EUR"

        ElseIf lstCurr.SelectedIndex = 0 Then
            Select Case MainOptions.Language
                Case "Deutsch" : lblCurrOverview.Text = "Basiswӓhrung..."
                Case "English" : lblCurrOverview.Text = "Base currency..."
                Case Else : lblCurrOverview.Text = "Basiswӓhrung..."
            End Select
        End If

#End Region

    End Sub
    ''' <summary>
    ''' Deletes the selected currency by shifting the later entries down one slot and shrinking the
    ''' array by one. The selection is then restored so that it lands on a neighbouring entry.
    ''' </summary>
    Private Sub btnCurrRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCurrRemove.Click

        Dim CurrID As Integer = 0

        ' The index is saved before Show_Curr rebuilds the list, because rebuilding the list loses
        ' the selection.
        Dim SelIndex As Integer = lstCurr.SelectedIndex

        If IsNothing(TempCurrencies) Then
            Exit Sub
        End If

        If lstCurr.SelectedIndex > 0 And lstCurr.SelectedIndex <= UBound(TempCurrencies) Then
            'remove selected currency

            'default currency can not be deleted
            If TempCurrencies(lstCurr.SelectedIndex).Name = TempOptions.DefCurr.Name Then
                Select Case MainOptions.Language
                    Case "Deutsch" : MsgBox("Die Standardwährung kann nicht gelöscht werden!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English" : MsgBox("The default currency cannot be deleted!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else : MsgBox("Die Standardwährung kann nicht gelöscht werden!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
                Exit Sub
            End If

            ' When the last entry is removed, the selection moves up one. For example, with UBound
            ' 4 and entry 4 selected, the array becomes 0 to 3 and entry 3 is selected.
            If lstCurr.SelectedIndex = UBound(TempCurrencies) Then
                ReDim Preserve TempCurrencies(0 To UBound(TempCurrencies) - 1)
                Show_Curr()
                lstCurr.SelectedIndex = SelIndex - 1
            Else
                ' Each field is copied one slot down. For example, with UBound 4 and entry 2
                ' selected, entry 3 moves to 2 and entry 4 moves to 3, then the array is trimmed
                ' to 0 to 3 and index 2 now holds the next currency.
                For CurrID = lstCurr.SelectedIndex To UBound(TempCurrencies) - 1
                    TempCurrencies(CurrID).Name = TempCurrencies(CurrID + 1).Name
                    TempCurrencies(CurrID).Faktor = TempCurrencies(CurrID + 1).Faktor
                    TempCurrencies(CurrID).Datum = TempCurrencies(CurrID + 1).Datum
                Next
                ReDim Preserve TempCurrencies(0 To UBound(TempCurrencies) - 1)
                Show_Curr()
                lstCurr.SelectedIndex = SelIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the default currency's name from the combo text, then copies its rate and date from
    ''' the matching TempCurrencies entry.
    ''' </summary>
    Private Sub cmbCurrDefCurr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCurrDefCurr.SelectedIndexChanged

        Dim CurrID As Integer = 0

        TempOptions.DefCurr.Name = cmbCurrDefCurr.Text

        'Get Faktor and Datum from TempCurrencies()
        For CurrID = 0 To UBound(TempCurrencies)
            If TempOptions.DefCurr.Name = TempCurrencies(CurrID).Name Then
                TempOptions.DefCurr.Faktor = TempCurrencies(CurrID).Faktor
                TempOptions.DefCurr.Datum = TempCurrencies(CurrID).Datum
                Exit Sub
            End If
        Next

    End Sub
    Private Sub txtCurrName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurrName.KeyPress

        Select Case e.KeyChar
            ' Enter in the name box moves on to the factor box. Enter in the factor box then
            ' triggers the add.
            Case ChrW(Keys.Enter) : txtCurrFact.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Passes the typed text and caret position to Kontr_TextBox_Zahl and writes both back into the
    ''' box. Any change the helper makes to the text is applied, and the caret is put back at the
    ''' position it returns.
    ''' </summary>
    Private Sub txtCurrFact_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrFact.TextChanged

        Dim SpNew As Integer = txtCurrFact.SelectionStart
        Dim yText As String = txtCurrFact.Text

        Kontr_TextBox_Zahl(yText, SpNew)

        txtCurrFact.Text = yText
        txtCurrFact.SelectionStart = SpNew

    End Sub
    Private Sub txtCurrFact_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurrFact.KeyPress

        Select Case e.KeyChar
            ' Enter submits the currency directly by calling the Add button's handler with this
            ' event's arguments.
            Case ChrW(Keys.Enter) : btnCurrAdd_Click(sender, e)
        End Select

    End Sub

    ''' <summary>
    ''' Opens the edit dialog for the first selected grid row, then copies the dialog's values into
    ''' the matching TempTableVehicles row and redraws the grid.
    ''' </summary>
    Private Sub btnVehChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVehChange.Click

        Dim ChngVehicle As New frmOptionsVehicleChange

        Dim SelID As Integer = -1

        If dgvVehicles.Rows.Count > 0 Then
            ' Only the first selected row is used, even if several rows are selected.
            For VehID As Integer = 0 To dgvVehicles.Rows.Count - 1
                If dgvVehicles.Rows(VehID).Selected = True Then
                    SelID = VehID
                    Exit For
                End If
            Next
        End If

        'Fahrzeug ändern
        If SelID > -1 Then

            ' The grid columns are read by position: 0 is the ID, 1 the name, 2 the mileage, 3 the
            ' service-monitoring flag, 4 the mileage at last service and 5 the service interval.
            ' The table uses the same column order.
            ChngVehicle.VehID = CInt(dgvVehicles.Item(0, SelID).Value)
            ChngVehicle.VehName = CStr(dgvVehicles.Item(1, SelID).Value)
            ChngVehicle.VehMileage = CInt(dgvVehicles.Item(2, SelID).Value)
            ChngVehicle.VehMonitorSerice = CBool(dgvVehicles.Item(3, SelID).Value)
            ChngVehicle.VehLastService = CInt(dgvVehicles.Item(4, SelID).Value)
            ChngVehicle.VehServInterv = CInt(dgvVehicles.Item(5, SelID).Value)

            ChngVehicle.ShowDialog()

            ' TempTableVehicles auf aktuelle Daten bringen
            If Not IsNothing(TempTableVehicles) Then
                If TempTableVehicles.Rows.Count > 0 Then
                    For VehID As Integer = 0 To TempTableVehicles.Rows.Count - 1
                        ' The table row is found by comparing its ID with the dialog's VehID, not
                        ' by grid position, so a grid sorted differently from the table still
                        ' updates the right vehicle.
                        If TempTableVehicles.Rows(VehID).Item(0) = ChngVehicle.VehID Then
                            TempTableVehicles.Rows(VehID).Item(1) = ChngVehicle.VehName
                            TempTableVehicles.Rows(VehID).Item(2) = ChngVehicle.VehMileage
                            TempTableVehicles.Rows(VehID).Item(3) = ChngVehicle.VehMonitorSerice
                            TempTableVehicles.Rows(VehID).Item(4) = ChngVehicle.VehLastService
                            TempTableVehicles.Rows(VehID).Item(5) = ChngVehicle.VehServInterv
                            Exit For
                        End If
                    Next
                End If
            End If

            Show_Vehicles()
        End If

    End Sub
    ''' <summary>
    ''' Collects the IDs of all selected grid rows, asks for confirmation, and then removes the
    ''' matching rows from TempTableVehicles.
    ''' </summary>
    Private Sub btnVehRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVehRemove.Click

        Dim MsgRes As MsgBoxResult = MsgBoxResult.No
        Dim RemoveVehIDs() As Integer = Nothing

        If Not IsNothing(TempTableVehicles) Then
            If TempTableViewVehicles.Rows.Count > 0 Then
                'Ausgewählte Fahrzeuge zum Löschen markieren
                For VehID As Integer = 0 To TempTableViewVehicles.Rows.Count - 1

                    If dgvVehicles.Rows(VehID).Selected = True Then

                        If Not IsNothing(RemoveVehIDs) Then
                            ReDim Preserve RemoveVehIDs(0 To UBound(RemoveVehIDs) + 1)
                        Else
                            ReDim RemoveVehIDs(0)
                        End If
                        ' IDs are read from grid column 0 so that the deletion below can find rows
                        ' by ID. Row positions would shift as rows are removed.
                        RemoveVehIDs(UBound(RemoveVehIDs)) = CInt(dgvVehicles.Item(0, VehID).Value)
                        
                    End If
                Next

                'Löschen
                If Not IsNothing(RemoveVehIDs) Then
                    Select Case MainOptions.Language
                        Case "Deutsch" : MsgRes = MsgBox("Mӧchten Sie die ausgewӓhlten Fahrzeuge wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                        Case "English" : MsgRes = MsgBox("Do you really want to remove the selected vehicles?", MsgBoxStyle.YesNo, MsgTitle)
                        Case Else : MsgRes = MsgBox("Mӧchten Sie die ausgewӓhlten Fahrzeuge wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                    End Select

                    If MsgRes = MsgBoxResult.Yes Then

                        For VehID As Integer = 0 To UBound(RemoveVehIDs)

                            'Fahrzeug löschen
                            If TempTableVehicles.Rows.Count > 0 Then
                                For VehID2 As Integer = 0 To TempTableVehicles.Rows.Count - 1
                                    If TempTableVehicles.Rows(VehID2).Item(0) = RemoveVehIDs(VehID) Then
                                        ' After RemoveAt the inner loop exits at once, so the
                                        ' shortened row collection is never indexed past its new
                                        ' end.
                                        TempTableVehicles.Rows.RemoveAt(VehID2)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next

                        'Standardfahrzeug ändern falls es gelöscht wird
                        For VehID As Integer = 0 To UBound(RemoveVehIDs)
                            ' If the default vehicle was deleted and any rows remain, the first
                            ' remaining row becomes the default. If the table is now empty,
                            ' DefVehID is left unchanged.
                            If RemoveVehIDs(VehID) = TempOptions.DefVehID Then
                                If TempTableVehicles.Rows.Count > 0 Then
                                    TempOptions.DefVehID = CInt(TempTableVehicles.Rows(0).Item(0))
                                End If
                            End If
                        Next

                        'RemoveVehID() mit RemoveVehIDs() füllen
                        If Not IsNothing(RemoveVehIDs) Then
                            ' The deleted IDs are appended to RemoveVehID, which is not reset
                            ' here, so it keeps growing across several deletions made while the
                            ' form is open.
                            For RemID As Integer = 0 To UBound(RemoveVehIDs)
                                If Not IsNothing(RemoveVehID) Then
                                    ReDim Preserve RemoveVehID(0 To UBound(RemoveVehID) + 1)
                                Else
                                    ReDim RemoveVehID(0)
                                End If
                                RemoveVehID(UBound(RemoveVehID)) = RemoveVehIDs(RemID)
                            Next
                        End If

                        Show_Vehicles()

                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Validates the new-vehicle inputs and builds a row with the next ID. It adds the row to
    ''' TempTableVehicles, makes the new vehicle the default, and clears the inputs.
    ''' </summary>
    Private Sub btnNewVehAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewVehAdd.Click

#Region "Neues Fahrzeug Hinzufügen"

        Dim NewID As Integer = 0
        Dim TempTabRow As DataRow = Nothing
        Dim MonLastServ As Boolean = False

        If txtNewVehName.Text <> "" And txtNewVehMil.Text <> "" Then

            If Not IsNothing(TempTableVehicles) Then

                If TempTableVehicles.Rows.Count > 0 Then
                    ' The new ID is the last row's ID plus one. For example, if the last row has
                    ' ID 7, the new ID is 8, and an empty table gives ID 0.
                    NewID = CInt(TempTableVehicles.Rows(TempTableVehicles.Rows.Count - 1).Item(0) + 1)
                Else
                    NewID = 0
                End If

                ' NewRow only creates a detached row. Because Rows.Add runs after all the checks,
                ' every early Exit Sub below leaves the table unchanged.
                TempTabRow = TempTableVehicles.NewRow

                TempTabRow.Item(0) = NewID
                TempTabRow.Item(1) = txtNewVehName.Text
                TempTabRow.Item(2) = CInt(txtNewVehMil.Text)
                TempTabRow.Item(3) = chkNewVehService.Checked

                If chkNewVehService.Checked = True Then
                    If txtNewVehLastServ.Text <> "" Then
                        'Check eingabe letzter Service gültig
                        If CInt(txtNewVehLastServ.Text) <= CInt(txtNewVehMil.Text) Then
                            TempTabRow.Item(4) = CInt(txtNewVehLastServ.Text)
                        Else
                            Select Case MainOptions.Language
                                Case "Deutsch" : MsgBox("Tachometerstand des letzten Service ist hӧher als aktueller Tachometerstand. Bitte korrigieren!", MsgBoxStyle.OkOnly, MsgTitle)
                                Case "English" : MsgBox("Mileage at last service is higher than current mileage. Please correct!", MsgBoxStyle.OkOnly, MsgTitle)
                                Case Else : MsgBox("Tachometerstand des letzten Service ist hӧher als aktueller Tachometerstand. Bitte korrigieren!", MsgBoxStyle.OkOnly, MsgTitle)
                            End Select
                            txtNewVehLastServ.Focus()
                            txtNewVehLastServ.SelectAll()
                            Exit Sub
                        End If
                    Else
                        ' With monitoring on, a blank last-service box is stored as 0.
                        TempTabRow.Item(4) = 0
                    End If
                    ' When monitoring is on, the interval must be present and non-zero.
                    ' MonLastServ records whether that holds.
                    If txtNewVehServiceMil.Text <> "" Then
                        If CInt(txtNewVehServiceMil.Text) <> 0 Then
                            MonLastServ = True
                        End If
                    End If
                    If MonLastServ = True Then
                        'Eingabe Servicemiletag ist gültig
                        TempTabRow.Item(5) = CInt(txtNewVehServiceMil.Text)
                    Else
                        Select Case MainOptions.Language
                            Case "Deutsch" : MsgBox("Bitte geben Sie ein Service Intervall für das neue Fahrzeug ein!", MsgBoxStyle.OkOnly, MsgTitle)
                            Case "English" : MsgBox("Please enter a service interval for the new vehicle!", MsgBoxStyle.OkOnly, MsgTitle)
                            Case Else : MsgBox("Bitte geben Sie ein Service Intervall für das neue Fahrzeug ein!", MsgBoxStyle.OkOnly, MsgTitle)
                        End Select
                        txtNewVehServiceMil.Focus()
                        txtNewVehServiceMil.SelectAll()
                        Exit Sub
                    End If
                Else
                    ' Without service monitoring, both the last-service and interval columns are
                    ' stored as 0.
                    TempTabRow.Item(4) = 0
                    TempTabRow.Item(5) = 0
                End If

                ' Column 6 is set to True for every vehicle added here.
                TempTabRow.Item(6) = True

                ' The newly added vehicle always becomes the default vehicle.
                TempOptions.DefVehID = NewID

                TempTableVehicles.Rows.Add(TempTabRow)

                Show_Vehicles()

                txtNewVehName.Text = ""
                txtNewVehMil.Text = ""
                chkNewVehService.Checked = False
                txtNewVehLastServ.Text = ""
                txtNewVehServiceMil.Text = ""

                txtNewVehName.Focus()

            End If

            'Name nicht gefüllt
        ElseIf txtNewVehName.Text = "" Then
            Select Case MainOptions.Language
                Case "Deutsch" : MsgBox("Bitte geben Sie einen Namen für das neue Fahrzeug ein!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English" : MsgBox("Please enter a name for the new vehicle!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else : MsgBox("Bitte geben Sie einen Namen für das neue Fahrzeug ein!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
            txtNewVehName.Focus()

            'Tachometerstand nicht gefüllt
        ElseIf txtNewVehMil.Text = "" Then
            Select Case MainOptions.Language
                Case "Deutsch" : MsgBox("Bitte tragen Sie den aktuellen Tachometerstand für das neue Fahrzeug ein!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English" : MsgBox("Please enter the current mileage for the new vehicle!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else : MsgBox("Bitte tragen Sie den aktuellen Tachometerstand für das neue Fahrzeug ein!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
            txtNewVehMil.Focus()
        End If

#End Region

    End Sub

    ''' <summary>
    ''' Restores the six grid columns, in the same order as the table columns, to the stored default
    ''' widths. Each width is converted with CInt.
    ''' </summary>
    Private Sub cmnResetColWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnResetColWidth.Click

        dgvVehicles.Columns(0).Width = CInt(DefaultWidthOptVehID)
        dgvVehicles.Columns(1).Width = CInt(DefaultWidthOptVehName)
        dgvVehicles.Columns(2).Width = CInt(DefaultWidthOptVehMileage)
        dgvVehicles.Columns(3).Width = CInt(DefaultWidthOptVehMonServ)
        dgvVehicles.Columns(4).Width = CInt(DefaultWidthOptVehLastServ)
        dgvVehicles.Columns(5).Width = CInt(DefaultWidthOptVehServInterv)

    End Sub

End Class
