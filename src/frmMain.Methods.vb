' Handles a form's grid right-clicks and its carry-over (recurring cost) table, plus a few
' window-level actions. A right-click picks a single grid row under the pointer and attaches the
' carry-over menu only for non-fuel rows when the option is on. SelIdx_CarryOverTable then matches
' the selected grid row to a carry-over row, and Change_CarryOverInterval either rewrites that
' row's interval or adds a new row copied from the grid. Add_CarryOverCosts feeds the same table
' from the entry controls. The grid and the table share columns 0 to 5: category, date, notes,
' amount, currency and interval.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Variables, Structures, Classes "
#End Region

#Region " Methods "
    Private Sub GridView_RightClick(ByRef GridView As DataGridView, ByVal e As MouseEventArgs)
        Dim i As Integer = 0
        Dim RowHeight As Single
        Dim RowHeaderY As Single
        Dim SelIdx As Integer = -1

        If GridView.Rows.Count > 0 Then
            RowHeight = e.Y
            RowHeaderY = GridView.ColumnHeadersHeight

            ' Adds the heights of the rows scrolled out above the first displayed row to the click
            ' position. For example, with a 20-pixel header, 22-pixel rows, no scrolling and a
            ' click at Y 50: 50 + 0 = 50, which falls in row 1's band of 42 to 64.
            For i = 0 To GridView.FirstDisplayedScrollingRowIndex - 1
                RowHeight += GridView.Rows(i).Height
            Next

            For i = 0 To GridView.Rows.Count - 1
                ' Both band edges are inclusive, so a click exactly on a border goes to the upper
                ' row. With a 20-pixel header and 22-pixel rows, Y 42 ends in row 0, not row 1.
                If (RowHeight >= RowHeaderY) And (RowHeight <= RowHeaderY + GridView.Rows(i).Height) Then
                    SelIdx = i
                    Exit For
                Else
                    RowHeaderY += GridView.Rows(i).Height
                End If
            Next

            ' A click below the last row or on the header hits no band, so the first row that is
            ' already selected is used instead.
            If SelIdx = -1 Then
                For i = 0 To GridView.Rows.Count - 1
                    If GridView.Rows(i).Selected Then
                        SelIdx = i
                        Exit For
                    End If
                Next
            End If

            ' All rows are cleared first so exactly one row stays selected, even when multi-select
            ' had marked several.
            If SelIdx > -1 Then
                For i = 0 To GridView.Rows.Count - 1
                    GridView.Rows(i).Selected = False
                Next

                GridView.Rows(SelIdx).Selected = True
            End If

            ' The menu is set on dgvMain whichever grid was passed in, and rows whose first column
            ' reads "Tanken" or "Fuel" never get the carry-over menu.
            If ((SelIdx > -1) AndAlso (MainOptions.CarryOverFixCosts) AndAlso (GridView.Item(0, SelIdx).Value <> "Tanken") AndAlso (GridView.Item(0, SelIdx).Value <> "Fuel")) Then
                dgvMain.ContextMenuStrip = cmnCarryOver
            Else
                dgvMain.ContextMenuStrip = Nothing
            End If
        End If
    End Sub

    Private Sub Add_CarryOverCosts(ByRef Tabelle As DataTable)
        Dim drNew As DataRow = Nothing
        Dim blnExists As Boolean = False
        Dim RowCount As Integer = 0, idx As Integer = 0

        If Not IsNothing(Tabelle) Then
            ' The new row is built from the entry controls. The amount text must convert to Single
            ' or CType throws, and it is stored as text in the current culture, so "12.5" becomes
            ' "12.50".
            drNew = Tabelle.NewRow
            drNew(0) = cmbCategories.Text
            drNew(1) = dtpDate.Value.Date
            drNew(2) = txtNotes.Text
            drNew(3) = Format(CType(txtAmount.Text, Single), "0.00")
            drNew(4) = MainOptions.DefCurr.Name
            drNew(5) = "1_m"

            If Tabelle.Rows.Count > 0 Then
                For RowCount = 0 To Tabelle.Rows.Count - 1
                    ' A duplicate means the same category, notes, amount text and currency. The
                    ' date is ignored, so re-entering a known cost refreshes the existing row
                    ' instead of adding a second one.
                    If ((Tabelle.Rows(RowCount).Item(0) = drNew.Item(0)) And
                        (Tabelle.Rows(RowCount).Item(2) = drNew.Item(2)) And
                        (Tabelle.Rows(RowCount).Item(3) = drNew.Item(3)) And
                        (Tabelle.Rows(RowCount).Item(4) = drNew.Item(4))) Then
                        blnExists = True
                        idx = RowCount
                        Exit For
                    End If
                Next
            End If

            If Not blnExists Then
                Tabelle.Rows.Add(drNew)
            Else
                ' After Exit For, RowCount equals idx. Only the date and a reset interval of "1_m"
                ' are written to the matched row.
                Tabelle.Rows(RowCount).Item(1) = dtpDate.Value.Date
                Tabelle.Rows(RowCount).Item(5) = "1_m"
            End If
        End If
    End Sub

    Private Function SelIdx_CarryOverTable(ByVal GridView As DataGridView, ByVal TableCarryOver As DataTable) As Integer
        Dim i As Integer = 0, j As Integer = 0, SelIdx As Integer = -1

        If Not IsNothing(TableCarryOver) Then
            If (GridView.Rows.Count > 0) And (TableCarryOver.Rows.Count > 0) Then
                ' Only the first selected grid row is checked. The result is -1 when nothing is
                ' selected or when no carry-over row matches on columns 0, 2, 3 and 4.
                For i = 0 To GridView.Rows.Count - 1
                    If GridView.Rows(i).Selected Then
                        For j = 0 To TableCarryOver.Rows.Count - 1
                            If (GridView.Item(0, i).Value = TableCarryOver.Rows(j).Item(0)) And
                                (GridView.Item(2, i).Value = TableCarryOver.Rows(j).Item(2)) And
                                (GridView.Item(3, i).Value = TableCarryOver.Rows(j).Item(3)) And
                                (GridView.Item(4, i).Value = TableCarryOver.Rows(j).Item(4)) Then
                                SelIdx = j
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If
        End If

        Return SelIdx
    End Function

    Private Sub Change_CarryOverInterval(ByRef TableCarryOver As DataTable, ByVal GridView As DataGridView, ByVal SelIdx As Integer, ByVal Interval As String)
        Dim drNew As DataRow = Nothing, RowCount As Integer = 0
        ' The dialog is created on every call and disposed at the end, even when no dialog is
        ' shown.
        Dim frm As frmChangeCarryOverIncExpFix = New frmChangeCarryOverIncExpFix

        If Not IsNothing(TableCarryOver) Then
            ' A valid SelIdx means the grid row is already in the table, so its interval is edited
            ' in place. Otherwise, including an empty table, a new row is added from the grid.
            If (SelIdx > -1) And (TableCarryOver.Rows.Count > 0) And (SelIdx <= (TableCarryOver.Rows.Count - 1)) Then
                If Interval <> "userdef" Then
                    TableCarryOver.Rows(SelIdx).Item(5) = Interval
                Else
                    ' The dialog title is "category - notes" when both are set, or just whichever
                    ' one is non-empty.
                    If CStr(TableCarryOver.Rows(SelIdx).Item(0)) <> "" Then
                        frm.ItemName = TableCarryOver.Rows(SelIdx).Item(0)
                        If CStr(TableCarryOver.Rows(SelIdx).Item(2)) <> "" Then frm.ItemName += " - " + CStr(TableCarryOver.Rows(SelIdx).Item(2))
                    Else
                        If CStr(TableCarryOver.Rows(SelIdx).Item(2)) <> "" Then frm.ItemName = TableCarryOver.Rows(SelIdx).Item(2)
                    End If
                    frm.ItemDate = TableCarryOver.Rows(SelIdx).Item(1)
                    frm.ItemAmount = TableCarryOver.Rows(SelIdx).Item(3)
                    frm.ItemAmountEnabled = False
                    frm.ItemCurr = TableCarryOver.Rows(SelIdx).Item(4)
                    frm.ItemInterval = TableCarryOver.Rows(SelIdx).Item(5)
                    ' The dialog result is not checked. Whatever ItemInterval holds after closing
                    ' is written back, which is the unchanged value if the user made no change.
                    frm.ShowDialog()
                    TableCarryOver.Rows(SelIdx).Item(5) = frm.ItemInterval
                End If
            Else
                If Interval <> "userdef" Then
                    If GridView.Rows.Count > 0 Then
                        ' Only the first selected row is copied, and the fixed interval is stored
                        ' directly without asking the user.
                        For RowCount = 0 To GridView.Rows.Count - 1
                            If GridView.Rows(RowCount).Selected Then
                                drNew = TableCarryOver.NewRow
                                drNew(0) = GridView.Item(0, RowCount).Value
                                drNew(1) = GridView.Item(1, RowCount).Value
                                drNew(2) = GridView.Item(2, RowCount).Value
                                drNew(3) = GridView.Item(3, RowCount).Value
                                drNew(4) = GridView.Item(4, RowCount).Value
                                drNew(5) = Interval
                                TableCarryOver.Rows.Add(drNew)
                                Exit For
                            End If
                        Next
                    End If
                Else
                    If GridView.Rows.Count > 0 Then
                        For RowCount = 0 To GridView.Rows.Count - 1
                            If GridView.Rows(RowCount).Selected Then
                                drNew = TableCarryOver.NewRow
                                drNew(0) = GridView.Item(0, RowCount).Value
                                drNew(1) = GridView.Item(1, RowCount).Value
                                drNew(2) = GridView.Item(2, RowCount).Value
                                drNew(3) = GridView.Item(3, RowCount).Value
                                drNew(4) = GridView.Item(4, RowCount).Value
                                If CStr(drNew(0)) <> "" Then
                                    frm.ItemName = drNew(0)
                                    If CStr(drNew(2)) <> "" Then frm.ItemName += " - " + CStr(drNew(2))
                                Else
                                    If CStr(drNew(2)) <> "" Then frm.ItemName = drNew(2)
                                End If
                                frm.ItemDate = drNew(1)
                                frm.ItemAmount = drNew(3)
                                frm.ItemAmountEnabled = False
                                frm.ItemCurr = drNew(4)
                                ' New rows open the dialog with "1_m" as the starting interval,
                                ' and the row is added after the dialog closes.
                                frm.ItemInterval = "1_m"
                                frm.ShowDialog()
                                drNew(5) = frm.ItemInterval
                                TableCarryOver.Rows.Add(drNew)
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If
        frm.Dispose()
    End Sub

    Private Sub OpenEvaluationWindow(ByVal ChartType As String)
        Dim frm As frmEvaluation = New frmEvaluation

        ' Write_COData runs with the default vehicle ID before the evaluation form is set up, so
        ' its work is done before the chart opens.
        Write_COData(MainOptions.DefVehID)
        ' The evaluation uses this form's current StartDate and EndDate range.
        frm.StartDate = StartDate
        frm.EndDate = EndDate
        frm.ChartType = ChartType
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub Set_FullVersion_Main()
        ' The split containers' panels hold both image sets: Panel1 images are used for the full
        ' version and Panel2 images otherwise. Period selection is also enabled only in the full
        ' version.
        If MainOptions.FullVersion Then
            btnFullVersion.Visible = False
            Me.Text = "CarOrganizer 3.0...PREMIUM"
            btnPrint.BackgroundImage = spcPrintMain.Panel1.BackgroundImage
            btnMileage.BackgroundImage = spcMileage.Panel1.BackgroundImage
            btnComparison.BackgroundImage = spcComparison.Panel1.BackgroundImage
            cmbPeriod.Enabled = True
        Else
            btnFullVersion.Visible = True
            Me.Text = "CarOrganizer 3.0"
            btnPrint.BackgroundImage = spcPrintMain.Panel2.BackgroundImage
            btnMileage.BackgroundImage = spcMileage.Panel2.BackgroundImage
            btnComparison.BackgroundImage = spcComparison.Panel2.BackgroundImage
            cmbPeriod.Enabled = False
        End If
    End Sub
#End Region
End Class
