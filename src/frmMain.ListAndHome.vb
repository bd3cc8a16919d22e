' Handlers behind the main form's expense list: deleting and editing entries, the carry-over
' context menu, column-width reset, and the print, export, import, exit and activation buttons.
' For delete and change, each selected grid row (Category, Date, Remarks, Amount, Currency) is
' copied into a five-column selection table. Convert_TableRowView_To_TableRowExpenses turns it
' into the ten-column expense layout. That row is then matched field by field against
' TableExpenses, and for delete also against TableCarryOverExpenses, to find the stored row. After
' a change, Show_Expenses rebuilds the grid from shared state: MainOptions (language, column
' widths, units, paths), TableExpenses, TableCarryOverExpenses and the StartDate/EndDate of the
' chosen period.
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects every selected grid row, asks once for confirmation, removes one matching stored
    ''' expense and one matching carry-over entry per selected row, then redraws the list.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim x As Integer
        Dim y As Integer
        Dim check_del_before As MsgBoxResult = MsgBoxResult.No
        Dim newrow_table_expenses As DataRow = Nothing
        Dim newrow_selection As DataRow = Nothing
        Dim tmp_TableViewExpenses As New DataTable
        Dim tmp_TableSelectionExpenses As New DataTable
        newrow_table_expenses = Nothing
        newrow_selection = Nothing

        ' Saves the current grid column widths into MainOptions before Show_Expenses at the end
        ' rebuilds the grid. cmnResetColWidth_Click shows that Show_Expenses takes its widths from
        ' these fields, so a width the user dragged is kept across the refresh.
        MainOptions.ColWidthCateg = dgvMain.Columns(0).Width
        MainOptions.ColWidthDate = dgvMain.Columns(1).Width
        MainOptions.ColWidthRemarks = dgvMain.Columns(2).Width
        MainOptions.ColWidthAmount = dgvMain.Columns(3).Width
        MainOptions.ColWidthCurrency = dgvMain.Columns(4).Width

        ' Same ten-column layout as TableExpenses, so the indices 0 to 9 in the comparison below
        ' line up with stored rows. Columns without an explicit DataType stay String, and only
        ' Date, Mileage, FuelAmount, Full and Amount are typed.
        tmp_TableViewExpenses.Columns.Add("Category")
        tmp_TableViewExpenses.Columns.Add("Date")
        tmp_TableViewExpenses.Columns.Add("Mileage")
        tmp_TableViewExpenses.Columns.Add("Mileage_Unit")
        tmp_TableViewExpenses.Columns.Add("FuelAmount")
        tmp_TableViewExpenses.Columns.Add("FuelAmount_Unit")
        tmp_TableViewExpenses.Columns.Add("Full")
        tmp_TableViewExpenses.Columns.Add("Notes")
        tmp_TableViewExpenses.Columns.Add("Amount")
        tmp_TableViewExpenses.Columns.Add("Currency")

        tmp_TableViewExpenses.Columns(1).DataType = GetType(Date)
        tmp_TableViewExpenses.Columns(2).DataType = GetType(Integer)
        tmp_TableViewExpenses.Columns(4).DataType = GetType(Single)
        tmp_TableViewExpenses.Columns(6).DataType = GetType(Boolean)
        tmp_TableViewExpenses.Columns(8).DataType = GetType(Single)

        ' Mirrors the five visible grid columns. Date and Amount are typed, so the CDate/CSng
        ' conversions below store real values rather than text.
        tmp_TableSelectionExpenses.Columns.Add("Category")
        tmp_TableSelectionExpenses.Columns.Add("Date")
        tmp_TableSelectionExpenses.Columns.Add("Remarks")
        tmp_TableSelectionExpenses.Columns.Add("Amount")
        tmp_TableSelectionExpenses.Columns.Add("Currency")


        tmp_TableSelectionExpenses.Columns(1).DataType = GetType(Date)
        tmp_TableSelectionExpenses.Columns(3).DataType = GetType(Single)

        If dgvMain.RowCount > 0 Then
            For x = 0 To dgvMain.RowCount - 1
                If dgvMain.Rows(x).Selected Then
                    newrow_selection = tmp_TableSelectionExpenses.NewRow
                    newrow_selection(0) = dgvMain.Item(0, x).Value()
                    newrow_selection(1) = CDate(dgvMain.Item(1, x).Value())
                    newrow_selection(2) = dgvMain.Item(2, x).Value()
                    newrow_selection(3) = CSng(dgvMain.Item(3, x).Value())
                    newrow_selection(4) = dgvMain.Item(4, x).Value

                    ' The converted row is only used for matching. It is added to the temporary
                    ' table, never to TableExpenses.
                    newrow_table_expenses = tmp_TableViewExpenses.NewRow
                    Convert_TableRowView_To_TableRowExpenses(newrow_table_expenses, newrow_selection)

                    tmp_TableViewExpenses.Rows.Add(newrow_table_expenses)
                End If
            Next
        End If
        ' The confirmation appears only when at least one row was selected; otherwise control
        ' falls straight through to Show_Expenses.
        If Not IsNothing(tmp_TableViewExpenses) Then
            If tmp_TableViewExpenses.Rows.Count > 0 Then
                ' Any language other than English gets the German text, matching the other
                ' language switches in this file.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        check_del_before = MsgBox("Mӧchten Sie die gewӓhlten Eintrӓge wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                    Case "English"
                        check_del_before = MsgBox("Do you really want to delete the selected items?", MsgBoxStyle.YesNo, MsgTitle)
                    Case Else
                        check_del_before = MsgBox("Mӧchten Sie die gewӓhlten Eintrӓge wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                End Select
                ' For each selected row, the first stored expense with equal category, date,
                ' mileage, fuel amount, notes, amount and currency (indices 0, 1, 2, 4, 7, 8, 9)
                ' is removed. Units and the full flag are not compared. If two stored rows are
                ' identical in these fields, one selected grid row removes only one of them. Exit
                ' For right after RemoveAt leaves the loop before the shifted indices are reached.
                If check_del_before = MsgBoxResult.Yes And Not IsNothing(TableExpenses) Then
                    For x = 0 To tmp_TableViewExpenses.Rows.Count - 1
                        For y = 0 To TableExpenses.Rows.Count - 1
                            If tmp_TableViewExpenses.Rows(x).Item(0) = TableExpenses.Rows(y).Item(0) And
                            CDate(tmp_TableViewExpenses.Rows(x).Item(1)) = CDate(TableExpenses.Rows(y).Item(1)) And
                            tmp_TableViewExpenses.Rows(x).Item(2) = TableExpenses.Rows(y).Item(2) And
                            tmp_TableViewExpenses.Rows(x).Item(4) = TableExpenses.Rows(y).Item(4) And
                            tmp_TableViewExpenses.Rows(x).Item(7) = TableExpenses.Rows(y).Item(7) And
                            tmp_TableViewExpenses.Rows(x).Item(8) = TableExpenses.Rows(y).Item(8) And
                               tmp_TableViewExpenses.Rows(x).Item(9) = TableExpenses.Rows(y).Item(9) Then
                                TableExpenses.Rows.RemoveAt(y)
                                Exit For
                            End If
                        Next
                        'Delete entry if carry over is selected
                        If Not IsNothing(TableCarryOverExpenses) Then
                            ' Carry-over rows are matched on category (0), then notes, amount and
                            ' currency against their columns 2, 3 and 4, with no date check. This
                            ' runs for every selected row whether or not a stored expense was
                            ' found above, and again removes only the first match.
                            If TableCarryOverExpenses.Rows.Count > 0 Then
                                For y = 0 To TableCarryOverExpenses.Rows.Count - 1
                                    If tmp_TableViewExpenses.Rows(x).Item(0) = TableCarryOverExpenses.Rows(y).Item(0) And
                                    tmp_TableViewExpenses.Rows(x).Item(7) = TableCarryOverExpenses.Rows(y).Item(2) And
                                    tmp_TableViewExpenses.Rows(x).Item(8) = TableCarryOverExpenses.Rows(y).Item(3) And
                                       tmp_TableViewExpenses.Rows(x).Item(9) = TableCarryOverExpenses.Rows(y).Item(4) Then
                                        TableCarryOverExpenses.Rows.RemoveAt(y)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        End If
        ' Runs on every path, including "No" or an empty selection, so the grid is always rebuilt
        ' with the widths saved above.
        Show_Expenses()
    End Sub

    ''' <summary>
    ''' Opens the change dialog for the first selected grid row only, replaces the stored row with
    ''' the edited values, and inserts it at the position chosen by SelZeile_Einfuegen.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Dim ChangeForm As New frmMainItemChange
        Dim x As Integer
        Dim newrow_table_expenses As DataRow
        Dim ItemIndex As Integer = -1
        Dim InsertIndex As Integer = -1
        Dim check_existing As Boolean = False
        Dim newrow_selection As DataRow = Nothing
        Dim newrow_table_changeitem As DataRow = Nothing
        Dim oldrow_table_expenses As DataRow = Nothing
        Dim tmp_TableViewExpenses As New DataTable
        Dim tmp_TableSelectionExpenses As New DataTable
        newrow_selection = Nothing
        newrow_table_changeitem = Nothing

        If dgvMain.Rows.Count > 0 Then
            tmp_TableViewExpenses.Columns.Add("Category")
            tmp_TableViewExpenses.Columns.Add("Date")
            tmp_TableViewExpenses.Columns.Add("Mileage")
            tmp_TableViewExpenses.Columns.Add("Mileage_Unit")
            tmp_TableViewExpenses.Columns.Add("FuelAmount")
            tmp_TableViewExpenses.Columns.Add("FuelAmount_Unit")
            tmp_TableViewExpenses.Columns.Add("Full")
            tmp_TableViewExpenses.Columns.Add("Notes")
            tmp_TableViewExpenses.Columns.Add("Amount")
            tmp_TableViewExpenses.Columns.Add("Currency")

            tmp_TableViewExpenses.Columns(1).DataType = GetType(Date)
            tmp_TableViewExpenses.Columns(2).DataType = GetType(Integer)
            tmp_TableViewExpenses.Columns(4).DataType = GetType(Single)
            tmp_TableViewExpenses.Columns(6).DataType = GetType(Boolean)
            tmp_TableViewExpenses.Columns(8).DataType = GetType(Single)

            tmp_TableSelectionExpenses.Columns.Add("Category")
            tmp_TableSelectionExpenses.Columns.Add("Date")
            tmp_TableSelectionExpenses.Columns.Add("Remarks")
            tmp_TableSelectionExpenses.Columns.Add("Amount")
            tmp_TableSelectionExpenses.Columns.Add("Currency")


            tmp_TableSelectionExpenses.Columns(1).DataType = GetType(Date)
            tmp_TableSelectionExpenses.Columns(3).DataType = GetType(Single)

            ' Stays Nothing when no grid row is selected, which makes the check below skip the
            ' whole edit.
            newrow_table_expenses = Nothing
            For x = 0 To dgvMain.Rows.Count - 1
                If dgvMain.Rows(x).Selected Then
                    newrow_selection = tmp_TableSelectionExpenses.NewRow
                    newrow_selection(0) = dgvMain.Item(0, x).Value()
                    newrow_selection(1) = CDate(dgvMain.Item(1, x).Value())
                    newrow_selection(2) = dgvMain.Item(2, x).Value()
                    newrow_selection(3) = CSng(dgvMain.Item(3, x).Value())
                    newrow_selection(4) = dgvMain.Item(4, x).Value

                    newrow_table_expenses = tmp_TableViewExpenses.NewRow
                    Convert_TableRowView_To_TableRowExpenses(newrow_table_expenses, newrow_selection)

                    ' Only the first selected row (lowest grid index) is taken; any further
                    ' selected rows are ignored.
                    Exit For
                End If
            Next
            If Not IsNothing(newrow_table_expenses) Then
                If Not IsNothing(TableExpenses) Then
                    For x = 0 To TableExpenses.Rows.Count - 1
                        ' Stored values are converted with CStr/CDate/CInt/CSng before comparing,
                        ' on the same seven fields the delete handler uses. ItemIndex keeps the
                        ' first hit and stays -1 if none matches, in which case nothing happens.
                        If newrow_table_expenses(0) = CStr(TableExpenses.Rows(x).Item(0)) And
                        CDate(newrow_table_expenses(1)) = CDate(TableExpenses.Rows(x).Item(1)) And
                        newrow_table_expenses(2) = CInt(TableExpenses.Rows(x).Item(2)) And
                        newrow_table_expenses(4) = CSng(TableExpenses.Rows(x).Item(4)) And
                        newrow_table_expenses(7) = CStr(TableExpenses.Rows(x).Item(7)) And
                            newrow_table_expenses(8) = CSng(TableExpenses.Rows(x).Item(8)) And
                            newrow_table_expenses(9) = CStr(TableExpenses.Rows(x).Item(9)) Then
                            ItemIndex = x
                            Exit For
                        End If
                    Next
                    If ItemIndex > -1 Then
                        ChangeForm.ItemCategory = CStr(TableExpenses.Rows(ItemIndex).Item(0))
                        ChangeForm.ItemDate = TableExpenses.Rows(ItemIndex).Item(1)
                        ChangeForm.ItemMileage = TableExpenses.Rows(ItemIndex).Item(2)
                        ' When the stored mileage is zero or negative, the stored unit is not
                        ' shown. The form gets the default mileage unit name from
                        ' MainOptions.UnitMileage via Translate_Unit_Idx_To_Name instead. The fuel
                        ' amount at index 4 is handled the same way below.
                        If TableExpenses.Rows(ItemIndex).Item(2) > 0 Then
                            ChangeForm.ItemMileageUnit = TableExpenses.Rows(ItemIndex).Item(3)
                        Else
                            ChangeForm.ItemMileageUnit = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
                        End If

                        ChangeForm.ItemLAmount = CSng(TableExpenses.Rows(ItemIndex).Item(4))
                        If TableExpenses.Rows(ItemIndex).Item(4) > 0.0 Then
                            ChangeForm.ItemLAmountUnit = CStr(TableExpenses.Rows(ItemIndex).Item(5))
                        Else
                            ChangeForm.ItemLAmountUnit = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
                        End If

                        ChangeForm.ItemFull = TableExpenses.Rows(ItemIndex).Item(6)
                        ChangeForm.ItemNotes = TableExpenses.Rows(ItemIndex).Item(7)
                        ChangeForm.ItemAmount = CSng(TableExpenses.Rows(ItemIndex).Item(8))
                        ChangeForm.ItemCurrency = CStr(TableExpenses.Rows(ItemIndex).Item(9))

                        ' The dialog's return value is not read. After it closes, the row is
                        ' rebuilt from whatever values the ChangeForm properties then hold.
                        ChangeForm.ShowDialog()
                        ' Copies the old row's values before removing it, so the original entry
                        ' can be put back at ItemIndex if SelZeile_Einfuegen reports a conflict.
                        oldrow_table_expenses = TableExpenses.NewRow
                        oldrow_table_expenses.ItemArray = TableExpenses.Rows(ItemIndex).ItemArray
                        TableExpenses.Rows.RemoveAt(ItemIndex)
                        ' Created from TableExpenses itself so the new row carries the stored
                        ' schema and can be inserted directly.
                        newrow_table_changeitem = TableExpenses.NewRow
                        newrow_table_changeitem(0) = ChangeForm.ItemCategory
                        newrow_table_changeitem(1) = ChangeForm.ItemDate
                        newrow_table_changeitem(2) = ChangeForm.ItemMileage
                        newrow_table_changeitem(3) = ChangeForm.ItemMileageUnit
                        newrow_table_changeitem(4) = ChangeForm.ItemLAmount
                        newrow_table_changeitem(5) = ChangeForm.ItemLAmountUnit
                        newrow_table_changeitem(6) = ChangeForm.ItemFull
                        newrow_table_changeitem(7) = ChangeForm.ItemNotes
                        newrow_table_changeitem(8) = ChangeForm.ItemAmount
                        newrow_table_changeitem(9) = ChangeForm.ItemCurrency

                        ' If the edited row was the only entry, the table is now empty and the row
                        ' is simply appended. Otherwise SelZeile_Einfuegen fills InsertIndex and
                        ' check_existing for this row. An InsertIndex of -1 means append at the
                        ' end.
                        If TableExpenses.Rows.Count > 0 Then
                            SelZeile_Einfuegen(InsertIndex, newrow_table_changeitem, check_existing, True)
                            If Not check_existing Then
                                If InsertIndex > -1 Then
                                    TableExpenses.Rows.InsertAt(newrow_table_changeitem, InsertIndex)
                                Else
                                    TableExpenses.Rows.Add(newrow_table_changeitem)
                                End If
                            Else
                                ' When check_existing comes back True (the date correction was
                                ' cancelled), the old entry is put back unchanged and the handler
                                ' returns without re-running the period selection or refilling the grid.
                                TableExpenses.Rows.InsertAt(oldrow_table_expenses, ItemIndex)
                                Exit Sub
                            End If
                        Else
                            TableExpenses.Rows.Add(newrow_table_changeitem)
                        End If
                        ' The period selection handler runs first so the shown period and data
                        ' reflect a possibly changed date. Show_Expenses then refills the grid.
                        cmbPeriod_SelectedIndexChanged(sender, e)
                        Show_Expenses()

                        ' Re-selects the edited entry in the refreshed grid by category, date,
                        ' amount and currency (grid columns 0, 1, 3, 4). The first match also
                        ' becomes the current cell, so the list stays on the changed row.
                        If dgvMain.Rows.Count > 0 Then
                            For x = 0 To dgvMain.Rows.Count - 1
                                If newrow_table_changeitem(0) = dgvMain.Item(0, x).Value() And
                                newrow_table_changeitem(1) = dgvMain.Item(1, x).Value() And
                                newrow_table_changeitem(8) = dgvMain.Item(3, x).Value() And
                                newrow_table_changeitem(9) = dgvMain.Item(4, x).Value() Then
                                    dgvMain.Rows(x).Selected = True
                                    dgvMain.CurrentCell = dgvMain(0, dgvMain.SelectedRows(0).Index)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A right mouse button press on the grid is passed to GridView_RightClick; other buttons keep
    ''' the grid's default behaviour.
    ''' </summary>
    Private Sub dgvMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvMain.MouseDown
        'Check, ob Rechtsklick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            GridView_RightClick(dgvMain, e)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes lblSummary from the grid each time the selection changes, so the summary follows
    ''' the rows currently selected.
    ''' </summary>
    Private Sub dgvMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvMain.SelectionChanged
        Show_SubTotalMain(dgvMain, lblSummary)
    End Sub


    ''' <summary>
    ''' Puts the default widths back into MainOptions and rebuilds the grid so they take effect at
    ''' once; the next delete will save these defaults again.
    ''' </summary>
    Private Sub cmnResetColWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnResetColWidth.Click
        MainOptions.ColWidthCateg = DefaultWidthCateg
        MainOptions.ColWidthDate = DefaultWidthDate
        MainOptions.ColWidthRemarks = DefaultWidthRemarks
        MainOptions.ColWidthAmount = DefaultWidthAmount
        MainOptions.ColWidthCurrency = DefaultWidthCurrency
        Show_Expenses()
    End Sub
    ''' <summary>
    ''' Before the carry-over menu opens, all its items are unchecked and exactly one is checked
    ''' again. SelIdx_CarryOverTable gives the carry-over row for the current grid selection. That
    ''' row's interval code in column 5 is translated by TranslateIntervalCarryOver and compared
    ''' with each item's text in order. An unmatched code checks the user-defined item, and no valid
    ''' row checks "not carried over".
    ''' </summary>
    Private Sub cmnCarryOver_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnCarryOver.Opening
        Dim Interval_Select As Integer = -1
        Dim x As Integer = 0

        cmnWeekly.Checked = False
        cmnBiWeekly.Checked = False
        cmnMonthly.Checked = False
        cmnQuarterly.Checked = False
        cmnAnnual.Checked = False
        cmnUserDef.Checked = False
        cmnNotCarryOver.Checked = False

        ' The upper bound test keeps a returned index past the end of TableCarryOverExpenses from
        ' being used to read column 5.
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        If Interval_Select > -1 And Interval_Select <= TableCarryOverExpenses.Rows.Count - 1 Then
            If cmnWeekly.Text = TranslateIntervalCarryOver(CStr(TableCarryOverExpenses.Rows(Interval_Select).Item(5))) Then
                cmnWeekly.Checked = True
                cmnWeekly.Select()
            ElseIf cmnBiWeekly.Text = TranslateIntervalCarryOver(CStr(TableCarryOverExpenses.Rows(Interval_Select).Item(5))) Then
                cmnBiWeekly.Checked = True
                cmnBiWeekly.Select()
            ElseIf cmnMonthly.Text = TranslateIntervalCarryOver(CStr(TableCarryOverExpenses.Rows(Interval_Select).Item(5))) Then
                cmnMonthly.Checked = True
                cmnMonthly.Select()
            ElseIf cmnQuarterly.Text = TranslateIntervalCarryOver(CStr(TableCarryOverExpenses.Rows(Interval_Select).Item(5))) Then
                cmnQuarterly.Checked = True
                cmnQuarterly.Select()
            ElseIf cmnAnnual.Text = TranslateIntervalCarryOver(CStr(TableCarryOverExpenses.Rows(Interval_Select).Item(5))) Then
                cmnAnnual.Checked = True
                cmnAnnual.Select()
            Else
                cmnUserDef.Checked = True
                cmnUserDef.Select()
            End If
        Else
            cmnNotCarryOver.Checked = True
            cmnNotCarryOver.Select()
        End If
    End Sub

    ''' <summary>
    ''' Each interval handler looks up the carry-over index for the current selection and hands it,
    ''' possibly -1, to Change_CarryOverInterval with its own code. Weekly passes "1_w", bi-weekly
    ''' "2_w", monthly "1_m", quarterly "3_m", annual "1_y" and user-defined "userdef".
    ''' </summary>
    Private Sub cmnWeekly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnWeekly.Click
        Dim Interval_Select As Integer = -1
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        Change_CarryOverInterval(TableCarryOverExpenses, dgvMain, Interval_Select, "1_w")
    End Sub

    Private Sub cmnBiWeekly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnBiWeekly.Click
        Dim Interval_Select As Integer = -1
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        Change_CarryOverInterval(TableCarryOverExpenses, dgvMain, Interval_Select, "2_w")
    End Sub

    Private Sub cmnMonthly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnMonthly.Click
        Dim Interval_Select As Integer = -1
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        Change_CarryOverInterval(TableCarryOverExpenses, dgvMain, Interval_Select, "1_m")
    End Sub

    Private Sub cmnQuarterly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnQuarterly.Click
        Dim Interval_Select As Integer = -1
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        Change_CarryOverInterval(TableCarryOverExpenses, dgvMain, Interval_Select, "3_m")
    End Sub

    Private Sub cmnAnnual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnAnnual.Click
        Dim Interval_Select As Integer = -1
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        Change_CarryOverInterval(TableCarryOverExpenses, dgvMain, Interval_Select, "1_y")
    End Sub

    Private Sub cmnUserDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnUserDef.Click
        Dim Interval_Select As Integer = -1
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        Change_CarryOverInterval(TableCarryOverExpenses, dgvMain, Interval_Select, "userdef")
    End Sub
    ''' <summary>
    ''' Removes the carry-over entry of the current selection only when the index lies inside the
    ''' table; otherwise nothing happens. The stored expense itself stays, and the grid is not
    ''' refreshed here.
    ''' </summary>
    Private Sub cmnNotCarryOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnNotCarryOver.Click
        Dim Interval_Select As Integer = -1
        Interval_Select = SelIdx_CarryOverTable(dgvMain, TableCarryOverExpenses)
        If Interval_Select > -1 And TableCarryOverExpenses.Rows.Count > 0 And Interval_Select <= TableCarryOverExpenses.Rows.Count - 1 Then
            TableCarryOverExpenses.Rows.RemoveAt(Interval_Select)
        End If
    End Sub
    ''' <summary>
    ''' Printing with the current StartDate/EndDate is offered only when MainOptions.FullVersion is
    ''' set. Otherwise the advertising form opens, naming the blocked function in the current
    ''' language.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim form As frmMainPrint
        Dim formadvertise As frmAdvertiseFullVersion

        If MainOptions.FullVersion Then
            form = New frmMainPrint
            form.StartDate = StartDate
            form.EndDate = EndDate
            form.ShowDialog()
        Else
            formadvertise = New frmAdvertiseFullVersion
            Select Case MainOptions.Language
                Case "Deutsch"
                    formadvertise.FunctionName = "Drucken"
                Case "English"
                    formadvertise.FunctionName = "Print"
                Case Else
                    formadvertise.FunctionName = "Drucken"
            End Select
            formadvertise.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a CSV file name derived from the vehicle and period, writes TableViewExpenses to it
    ''' and remembers the chosen folder.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim ErgString As String
        Dim MonatFormat As Integer = 0
        Dim FormatDatum As DateTime
        Dim Konvertiert As Boolean
        Dim CheckOpen As DialogResult
        Dim row_table_sorted_expenses As DataRow = Nothing
        'Siche, dass min. ein Fahrzeug und eine Zeitspanne selektiert sind
        ErgString = Erm_FzgName(MainOptions.DefVehID)
        ' Export does nothing unless both a vehicle and a period are selected.
        If cmbVehicle.SelectedIndex > -1 And cmbPeriod.SelectedIndex > -1 Then
            ' Period index 0 adds year and month ("_YYYY_MM"), 1 adds only the year, and 2 adds
            ' nothing. Any other index adds both full start and end dates. Format(…, "00")
            ' zero-pads, so month 3 becomes "03".
            If cmbPeriod.SelectedIndex = 0 Then 'monthly
                ErgString = ErgString & "_" & StartDate.Year & "_" & Format(StartDate.Month, "00") & ".csv"
            ElseIf cmbPeriod.SelectedIndex = 1 Then 'Annual
                ErgString = ErgString & "_" & CStr(StartDate.Year) & ".csv"
            ElseIf cmbPeriod.SelectedIndex = 2 Then 'Gesamter Datenbestand
                ErgString = ErgString & ".csv"
            Else
                ErgString = ErgString & "_" & StartDate.Year & "_" & Format(StartDate.Month, "00") & "_" & Format(StartDate.Day, "00") & "-" & EndDate.Year & "_" & Format(EndDate.Month, "00") & "_" & Format(EndDate.Day, "00") & ".csv"
            End If
            'First get last opened path to open the file dialog window
            Try
                ' If assigning the stored path throws, the dialog starts in the user's Personal
                ' (Documents) folder instead.
                sfdExport.InitialDirectory = MainOptions.DefaultPath
            Catch ex As Exception
                sfdExport.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            End Try
            Select Case MainOptions.Language
                Case "Deutsch"
                    sfdExport.Filter = "CSV Dateien (*.csv)|*.csv"
                Case "English"
                    sfdExport.Filter = "CSV Files (*.csv)|*.csv"
                Case Else
                    sfdExport.Filter = "CSV Dateien (*.csv)|*.csv"
            End Select
            sfdExport.FileName = ErgString
            CheckOpen = sfdExport.ShowDialog
            If CheckOpen = DialogResult.OK Then
                ' Writes TableViewExpenses rather than TableExpenses. The remembered path keeps
                ' the leading part of the chosen file name, minus the length returned by
                ' GetFileNameFromPath. If that is the bare file name, "D:\x\a.csv" (10 characters)
                ' minus "a.csv" (5) gives Mid(…, 1, 5) = "D:\x\", trailing separator included.
                Write_CSV(TableViewExpenses, sfdExport.FileName)
                MainOptions.DefaultPath = Mid(sfdExport.FileName, 1, sfdExport.FileName.Length - (GetFileNameFromPath(sfdExport.FileName)).Length)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Vehicles may change during import, so the vehicle list is reloaded once the import dialog
    ''' closes, whatever its result.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim ImportForm As New frmImport
        ImportForm.ShowDialog()
        Show_Vehicles()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Close()
    End Sub
    ''' <summary>
    ''' Re-applies the full-version state to the main form after the activation dialog closes,
    ''' whether or not activation succeeded.
    ''' </summary>
    Private Sub btnFullVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFullVersion.Click
        Dim ActivateForm As New frmActivate
        ActivateForm.ShowDialog()
        Set_FullVersion_Main()
    End Sub

End Class
