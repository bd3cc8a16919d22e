' Startup, shutdown and expense entry for the main form. Loading reads the options, lists and the
' default vehicle's expenses, carry-over data and driver log, then fills the controls; closing
' writes the same data back. Whenever the active vehicle can change, the current vehicle's data is
' written under the old MainOptions.DefVehID before anything is reloaded under the new one, so
' that order must be kept. Entry handlers check the text boxes, swap between fuel fields and notes
' by category, and chain focus with Enter. btnAdd_Click builds a row, places it in TableExpenses,
' refreshes the grid, selects the new row and updates the vehicle's mileage.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read_Optionen runs before every step that reads MainOptions (language, period, start
    ''' position, default vehicle). FormLoadFinished is set only after all loading steps, so code
    ''' that checks it can tell the loading phase is over.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Keeps a shared reference to this form for code outside the class.
        FormMain = Me
        Create_Ordner()
        Read_Optionen()
        Read_Categories()
        Read_Currencies()
        Read_Bemerkungen()
        SetLanguage_frmMain()
        Read_FzgListe()
        Show_Vehicles()
        Show_CategMain()
        tabMain.SelectedTab = tabEval
        ' DefPeriod is held to 0 to 2 when the form closes, so it is a valid index here.
        cmbPeriod.SelectedIndex = MainOptions.DefPeriod
        ' The fuel category name depends on the language, and an unknown language falls back to
        ' the German name, as in the other Select Case blocks below.
        Select Case MainOptions.Language
            Case "Deutsch"
                cmbCategories.Text = "Tanken"
            Case "English"
                cmbCategories.Text = "Fuel"
            Case Else
                cmbCategories.Text = "Tanken"
        End Select
        ' CInt rounds the stored position values to whole pixels.
        Me.Location = New Point(CInt(MainOptions.StartPosX), CInt(MainOptions.StartPosY))
        Set_Currency()

        ' Changing the date can raise dtpDate_ValueChanged, which reloads only if the month or
        ' year differs from StartDate.
        dtpDate.Value = Today
        Read_COData(TableExpenses, MainOptions.DefVehID)
        Read_CarryOverExp(MainOptions.DefVehID)
        Show_Expenses()
        Read_DriverLog(MainOptions.DefVehID)
        Set_FullVersion_Main()

        FormLoadFinished = True
    End Sub

    ''' <summary>
    ''' Runs once the form is visible, so the dialogs open over the main window.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Dim frmConfirmCarryOver As New frmConfirmCarryOverExp
        Dim frmServiceWarning As New frmServiceWarning
        Dim idxVehicle As Integer = 0

        If MainOptions.CarryOverFixCosts Then
            ' Determine_CarryOver fills TableCarryOverExpensesCurrent. The confirm dialog opens
            ' only if that table has rows, but the grid is refreshed whenever the table exists.
            Determine_CarryOver(TableCarryOverExpensesCurrent, TableCarryOverExpenses, TableExpenses)
            If Not IsNothing(TableCarryOverExpensesCurrent) Then
                If TableCarryOverExpensesCurrent.Rows.Count > 0 Then
                    frmConfirmCarryOver.ShowDialog()
                End If
                Show_Expenses()
            End If
        End If

        If Not IsNothing(TableVehicles) Then
            If TableVehicles.Rows.Count > 0 Then
                For idxVehicle = 0 To TableVehicles.Rows.Count - 1
                    ' Only the row whose column 0 matches the default vehicle id is checked, and
                    ' the loop stops at the first match.
                    If TableVehicles.Rows(idxVehicle)(0) = MainOptions.DefVehID Then
                        If TableVehicles.Rows(idxVehicle)(3) = True Then
                            ' Column 2 holds the mileage that btnAdd_Click writes. For example, if
                            ' column 2 is 15000 and columns 4 and 5 are 10000 and 5000, there is
                            ' no warning, while 15001 triggers it.
                            If TableVehicles.Rows(idxVehicle)(2) > TableVehicles.Rows(idxVehicle)(4) + TableVehicles.Rows(idxVehicle)(5) Then
                                frmServiceWarning.ShowDialog()
                            End If
                        End If
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Widths are saved only when the grid has exactly five columns, in the order category,
        ' date, remarks, amount, currency.
        If dgvMain.Columns.Count = 5 Then
            MainOptions.ColWidthCateg = dgvMain.Columns.Item(0).Width
            MainOptions.ColWidthDate = dgvMain.Columns.Item(1).Width
            MainOptions.ColWidthRemarks = dgvMain.Columns.Item(2).Width
            MainOptions.ColWidthAmount = dgvMain.Columns.Item(3).Width
            MainOptions.ColWidthCurrency = dgvMain.Columns.Item(4).Width
        End If

        ' Indices 0 to 2 are kept, while -1 (no selection) or any higher index is stored as 0, so
        ' frmMain_Load can always restore it.
        If cmbPeriod.SelectedIndex > -1 And cmbPeriod.SelectedIndex <= 2 Then
            MainOptions.DefPeriod = cmbPeriod.SelectedIndex
        Else
            MainOptions.DefPeriod = 0
        End If

        Write_Optionen()
        Write_Categories()
        Write_Currencies()
        Write_FzgListe()
        Write_Bemerkungen()
        Write_COData(MainOptions.DefVehID)
        Write_CarryOverExp(MainOptions.DefVehID)
        Write_DriverLog(MainOptions.DefVehID)
    End Sub

    Private Sub dtpDate_ValueChanged(sender As Object, e As System.EventArgs) Handles dtpDate.ValueChanged
        If cmbPeriod.SelectedIndex = 0 Then
            ' For the first period choice, any change of month or year reloads the range. For
            ' example, moving to the same month in another year still reloads.
            If dtpDate.Value.Month <> StartDate.Month Or (dtpDate.Value.Month = StartDate.Month And dtpDate.Value.Year <> StartDate.Year) Then
                Determine_StartEndDates(StartDate, EndDate, TableExpenses, cmbPeriod, True)
                Show_Expenses()
            End If
        ElseIf cmbPeriod.SelectedIndex = 1 Then
            ' For the second period choice, only a change of year matters. Other period choices
            ' never reload here.
            If dtpDate.Value.Year <> StartDate.Year Then
                Determine_StartEndDates(StartDate, EndDate, TableExpenses, cmbPeriod, True)
                Show_Expenses()
            End If
        End If
    End Sub

    Private Sub cmbVehicle_DropDown(sender As Object, e As System.EventArgs) Handles cmbVehicle.DropDown
        ' Resets the combo text colour to black when the list opens.
        cmbVehicle.ForeColor = Color.Black
    End Sub

    Private Sub cmbVehicle_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbVehicle.SelectedIndexChanged
        Dim PreviousVehIdx As Integer = 0

        ' Saves the current vehicle's data under the still-unchanged DefVehID. Switching the id
        ' first would write that data under the new vehicle.
        Write_COData(MainOptions.DefVehID)
        Write_CarryOverExp(MainOptions.DefVehID)
        Write_DriverLog(MainOptions.DefVehID)
        If Not IsNothing(TableVehicles) Then
            If cmbVehicle.SelectedIndex > -1 And TableVehicles.Rows.Count > cmbVehicle.SelectedIndex Then
                ' Assumes the combo items are in the same order as the TableVehicles rows. An
                ' out-of-range index leaves DefVehID as it was.
                MainOptions.DefVehID = TableVehicles.Rows(cmbVehicle.SelectedIndex).Item(0)
            End If
        End If
        Read_COData(TableExpenses, MainOptions.DefVehID)
        Read_CarryOverExp(MainOptions.DefVehID)
        Read_DriverLog(MainOptions.DefVehID)
        ' Calls the period handler directly so the start and end dates are worked out again for
        ' the newly loaded expenses.
        cmbPeriod_SelectedIndexChanged(sender, e)
        Show_Expenses()
    End Sub

    Private Sub btnNewVehicle_Click(sender As System.Object, e As System.EventArgs) Handles btnNewVehicle.Click
        Dim frmOptions As New frmOptions
        Dim PreviousPeriodSelection As Integer = -1
        Dim PreviousStartDate As Date = Today

        PreviousPeriodSelection = cmbPeriod.SelectedIndex
        PreviousStartDate = dtpDate.Value

        ' Saves before the options dialog, since the vehicle list and DefVehID may change inside
        ' it. Reloading afterwards picks up the vehicle that is current then.
        Write_COData(MainOptions.DefVehID)
        Write_CarryOverExp(MainOptions.DefVehID)
        Write_DriverLog(MainOptions.DefVehID)
        frmOptions.tabOptions.SelectedTab = frmOptions.tabOptions.TabPages.Item("tabVehicles")
        frmOptions.ShowDialog()
        frmOptions.Dispose()
        Read_COData(TableExpenses, MainOptions.DefVehID)
        Read_CarryOverExp(MainOptions.DefVehID)
        Read_DriverLog(MainOptions.DefVehID)
        SetLanguage_frmMain()
        Check_Categ_Fuel()
        Show_CategMain()
        Show_Vehicles()
        ' Restores the period and date captured before the dialog, after the lists have been
        ' rebuilt.
        cmbPeriod.SelectedIndex = PreviousPeriodSelection
        dtpDate.Value = PreviousStartDate

        Select Case MainOptions.Language
            Case "Deutsch"
                cmbCategories.Text = "Tanken"
            Case "English"
                cmbCategories.Text = "Fuel"
            Case Else
                cmbCategories.Text = "Tanken"
        End Select
        Set_Currency()
        Show_Expenses()
    End Sub

    Private Sub cmbCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCategories.SelectedIndexChanged
        ' Fuel is recognised only by the name that matches the current language.
        If (MainOptions.Language = "Deutsch" And cmbCategories.Text = "Tanken") Or (MainOptions.Language = "English" And cmbCategories.Text = "Fuel") Then
            lblMileage.Visible = True
            txtMileage.Visible = True
            lblFuelAmount.Visible = True
            txtFuelAmount.Visible = True
            chkFull.Visible = True
            lblNotes.Visible = False
            txtNotes.Visible = False
        Else
            lblMileage.Visible = False
            txtMileage.Visible = False
            lblFuelAmount.Visible = False
            txtFuelAmount.Visible = False
            chkFull.Visible = False
            ' Puts the notes label and box where the mileage controls were, with the box
            ' right-aligned to txtMileage. For example, Right 300 and Width 200 give Left 100.
            lblNotes.Left = lblMileage.Left
            txtNotes.Left = txtMileage.Right - txtNotes.Width
            lblNotes.Top = lblMileage.Top
            txtNotes.Top = txtMileage.Top
            lblNotes.Visible = True
            txtNotes.Visible = True
        End If
    End Sub

    Private Sub txtMileage_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMileage.KeyPress
        ' Enter moves from mileage to fuel amount, then to amount (below), where Enter adds the
        ' entry.
        If e.KeyChar = Chr(13) Then txtFuelAmount.Focus()
    End Sub

    Private Sub txtMileage_TextChanged(sender As Object, e As EventArgs) Handles txtMileage.TextChanged
        Kontr_TextBox_Integer(txtMileage.Text, txtMileage.SelectionStart)
    End Sub

    Private Sub txtFuelAmount_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFuelAmount.KeyPress
        If e.KeyChar = Chr(13) Then txtAmount.Focus()
    End Sub

    Private Sub txtFuelAmount_TextChanged(sender As Object, e As EventArgs) Handles txtFuelAmount.TextChanged
        Kontr_TextBox_Zahl(txtFuelAmount.Text, txtFuelAmount.SelectionStart)
    End Sub

    Private Sub txtNotes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotes.KeyPress
        ' Backspace sets NotShowRemarks, which stops suggestions in txtNotes_KeyUp until the box
        ' is emptied or an entry is added.
        If e.KeyChar = Chr(8) Then NotShowRemarks = True
    End Sub

    Private Sub txtNotes_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNotes.KeyUp
        ' Suggestions need text, SaveNotes turned on and a category index above 0. The key, table
        ' name plus "_" plus category, is the same one Bemerkung_Speichern uses in btnAdd_Click.
        If txtNotes.Text <> "" And MainOptions.SaveNotes And cmbCategories.SelectedIndex > 0 Then
            If Not NotShowRemarks Then
                Bemerkung_Vorschlagen(txtNotes, TableExpenses.TableName & "_" & cmbCategories.Text)
            End If
        End If
    End Sub

    Private Sub txtNotes_TextChanged(sender As Object, e As System.EventArgs) Handles txtNotes.TextChanged
        Dim ForbiddenChars(2) As String

        ForbiddenChars(0) = ";"
        ForbiddenChars(1) = "<"
        ForbiddenChars(2) = ">"
        Kontr_TextBox_PreventChar(txtNotes.Text, txtNotes.SelectionStart, ForbiddenChars)
        ' An empty box allows suggestions again.
        If txtNotes.Text = "" Then NotShowRemarks = False
    End Sub

    Private Sub txtAmount_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        If e.KeyChar = Chr(13) Then btnAdd_Click(sender, e)
    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        Kontr_TextBox_Zahl(txtAmount.Text, txtAmount.SelectionStart)
    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Dim RowSelected As DataRow
        Dim RowNum As Integer
        Dim TableIdxToInsert As Integer
        Dim DoNotInsert As Boolean = False
        Dim RemarksName As String = ""
        Dim Row As Integer
        Dim Col As Integer

        ' With an empty amount the click does nothing. A DefVehID of -1 means no vehicle is
        ' selected, and the entry is refused.
        If txtAmount.Text <> "" Then
            If MainOptions.DefVehID = -1 Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Bitte wählen Sie ein Fahrzeug für diese Eingabe aus!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("Please select a vehicle for this entry!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Bitte wählen Sie ein Fahrzeug für diese Eingabe aus!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
                Exit Sub
            End If

            ' Column layout: 0 category, 1 date, 2 mileage, 3 mileage unit, 4 fuel amount, 5 fuel
            ' unit, 6 full-tank flag, 7 notes, 8 amount text, 9 currency. Rows that are not fuel
            ' still get the unit names, with zero values.
            RowSelected = TableExpenses.NewRow
            RowSelected(0) = cmbCategories.Text
            RowSelected(1) = dtpDate.Value
            ' Accepts either language's fuel name, whatever the current language is.
            If cmbCategories.Text = "Tanken" Or cmbCategories.Text = "Fuel" Then
                If txtMileage.Text <> "" Then
                    RowSelected(2) = CInt(txtMileage.Text)
                Else
                    RowSelected(2) = 0
                End If
                RowSelected(3) = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
                If txtFuelAmount.Text <> "" Then
                    RowSelected(4) = CSng(txtFuelAmount.Text)
                Else
                    RowSelected(4) = 0.0
                End If
                RowSelected(5) = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
                RowSelected(6) = chkFull.Checked
                RowSelected(7) = ""
            Else
                RowSelected(2) = 0
                RowSelected(3) = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
                RowSelected(4) = 0.0
                RowSelected(5) = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
                RowSelected(6) = False
                If txtNotes.Text <> "" Then
                    RowSelected(7) = txtNotes.Text
                Else
                    RowSelected(7) = ""
                End If
            End If
            ' Stored as formatted text. For example, 12.5 becomes "12.50", with the culture's
            ' decimal separator.
            RowSelected(8) = Format(CSng(txtAmount.Text), "0.00")
            RowSelected(9) = MainOptions.DefCurr.Name

            If TableExpenses.Rows.Count > 0 Then
                ' SelZeile_Einfuegen returns the insert position in RowNum, or -1 to append, and
                ' sets DoNotInsert to cancel. A cancel leaves every input filled in.
                SelZeile_Einfuegen(RowNum, RowSelected, DoNotInsert, True)
                If Not DoNotInsert Then
                    If RowNum > -1 Then
                        TableExpenses.Rows.InsertAt(RowSelected, RowNum)
                    Else
                        TableExpenses.Rows.Add(RowSelected)
                    End If
                Else
                    Exit Sub
                End If
            Else
                TableExpenses.Rows.Add(RowSelected)
            End If

            ' Carry-over fixed costs are updated only for categories other than fuel.
            If cmbCategories.Text <> "Tanken" And cmbCategories.Text <> "Fuel" And MainOptions.CarryOverFixCosts Then
                Add_CarryOverCosts(TableCarryOverExpenses)
            End If

            ' Recomputes the period and the grid so that the new row appears.
            cmbPeriod_SelectedIndexChanged(sender, e)

            '----- Focus on new row -----
            If dgvMain.Rows.Count > 0 Then
                For Row = 0 To dgvMain.Rows.Count - 1
                    ' The first grid row that matches the new row's category, date, amount and
                    ' currency (grid columns 0, 1, 3 and 4) is selected.
                    If RowSelected(0) = dgvMain.Item(0, Row).Value And RowSelected(1) = dgvMain.Item(1, Row).Value And RowSelected(8) = dgvMain.Item(3, Row).Value And RowSelected(9) = dgvMain.Item(4, Row).Value Then
                        dgvMain.Rows.Item(Row).Selected = True
                        dgvMain.CurrentCell = dgvMain.Item(0, dgvMain.SelectedRows.Item(0).Index)
                        Exit For
                    End If
                Next Row
            End If
            '----------------------------

            '----- Update vehicle mileage -----
            If txtMileage.Text <> "" Then
                If Not IsNothing(TableVehicles) Then
                    If TableVehicles.Rows.Count > 0 Then
                        For Row = 0 To TableVehicles.Rows.Count - 1
                            ' Writes the entered mileage into column 2 of the active vehicle,
                            ' which frmMain_Shown compares against columns 4 and 5 for the service
                            ' warning.
                            If TableVehicles.Rows(Row).Item(0) = MainOptions.DefVehID Then
                                TableVehicles.Rows(Row).Item(2) = CSng(txtMileage.Text)
                                Exit For
                            End If
                        Next Row
                    End If
                End If
            End If
            '-----------------------------

            If MainOptions.SaveNotes And (cmbCategories.Text <> "Tanken" And cmbCategories.Text <> "Fuel") Then
                ' Saved under the same key that txtNotes_KeyUp uses for suggestions.
                RemarksName = TableExpenses.TableName & "_" & cmbCategories.Text
                Bemerkung_Speichern(txtNotes.Text, RemarksName)
            End If

            txtMileage.Text = ""
            txtFuelAmount.Text = ""
            ' Clearing txtNotes also resets NotShowRemarks through txtNotes_TextChanged, and the
            ' explicit reset below sets it again.
            txtNotes.Text = ""
            txtAmount.Text = ""
            cmbCategories.Focus()
            NotShowRemarks = False
        End If
    End Sub
End Class
