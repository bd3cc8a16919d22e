' Handles the add and change buttons of the driver log form, turning either the entry controls or
' an edit dialog into ten-column rows of TableDriverLog. Both handlers follow the same path: build
' a row, ask SelZeile_Einfuegen_Fahrtenbuch for an insert position, insert or append, refresh the
' view through cmbPeriod_SelectedIndexChanged and Show_DriverLog, then find the new row in
' dgvDLTable by comparing all ten cells and select it. Adding also keeps a rolling record of how
' many digits recent driven distances had, stores entered texts as notes when enabled, and carries
' the end mileage forward into the default vehicle and the start box. Changing removes the
' matching old table row before the edited one is inserted.
Partial Public Class frmDriverLog
    Inherits System.Windows.Forms.Form

    ' Class wide variables

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim TempZeile As DataRow = Nothing
        Dim Found As Boolean = False
        ' Selektiert starts at -1, so the new row is appended at the end unless the call to
        ' SelZeile_Einfuegen_Fahrtenbuch sets it to an index while Found stays False.
        Dim Selektiert As Integer = -1
        Dim I As Integer = 0
        ' Tally table for the digit statistic: column 0 holds a digit count from 1 to 7, column 1
        ' how many recent distances had that many digits.
        Dim digit(6, 1) As Integer
        Dim MostFrequentDigit As Integer = 0

        ' Test if the mileages were entered
        If txtMileageStart.Text <> "" And txtMileageEnd.Text <> "" Then
            ' Both boxes are non-empty here, and CInt turns their text into whole numbers, so
            ' equal readings pass and give a distance of 0.
            If CInt(txtMileageEnd.Text) >= CInt(txtMileageStart.Text) Then
                ' ----------
                ' Create the new row with the entered data
                ' ----------

                TempZeile = TableDriverLog.NewRow

                ' Columns 0 and 1 join the picked date and the time picker's text with " | ";
                ' btnChange_Click splits these cells on that bar, so the separator must stay.
                TempZeile(0) = CStr(dtpDLStart.Value.Date) & " | " & dtpDLTimeStart.Text
                TempZeile(1) = CStr(dtpDLEnd.Value.Date) & " | " & dtpDLTimeEnd.Text
                TempZeile(2) = txtDLFrom.Text
                TempZeile(3) = txtMileageStart.Text
                TempZeile(4) = txtDLTo.Text
                TempZeile(5) = txtMileageEnd.Text
                ' Distance stored as text, e.g. start 12480 and end 12605 give "125"; its length
                ' feeds the digit statistic below.
                TempZeile(6) = CStr(CInt(txtMileageEnd.Text) - CInt(txtMileageStart.Text))
                TempZeile(7) = cmbDLType.Text
                TempZeile(8) = txtPurpose.Text
                TempZeile(9) = txtPeopleVis.Text

                ' ----------
                ' Copy the selected row to the new row
                ' ----------

                SelZeile_Einfuegen_Fahrtenbuch(Selektiert, TempZeile, Found, True)
                ' The row is inserted at the returned index only when that index is valid and
                ' Found is False; every other outcome appends it.
                If Selektiert > -1 And Found = False Then
                    TableDriverLog.Rows.InsertAt(TempZeile, Selektiert)
                Else
                    TableDriverLog.Rows.Add(TempZeile)
                End If

                ' The period view is refiltered and the grid redrawn first, so the search below
                ' runs over the refreshed rows.
                cmbPeriod_SelectedIndexChanged(sender, e)
                Show_DriverLog()

                ' ----------
                ' Mark the new row in the visible datagridview
                ' ----------

                ' First unselect all other rows
                If dgvDLTable.Rows.Count > 0 Then
                    If dgvDLTable.SelectedRows.Count > 0 Then
                        For I = 0 To dgvDLTable.SelectedRows.Count - 1
                            dgvDLTable.SelectedRows(0).Selected = False
                        Next
                    End If

                    ' Search in the visible datagridview for the copy and select it
                    For I = 0 To dgvDLTable.Rows.Count - 1
                        ' A row matches only when all ten cells are equal; if duplicates exist,
                        ' the first one in grid order is selected. And evaluates every comparison,
                        ' without short circuit.
                        If dgvDLTable.Item(0, I).Value = TempZeile(0) And _
                        dgvDLTable.Item(1, I).Value = TempZeile(1) And _
                        dgvDLTable.Item(2, I).Value = TempZeile(2) And _
                        dgvDLTable.Item(3, I).Value = TempZeile(3) And _
                        dgvDLTable.Item(4, I).Value = TempZeile(4) And _
                        dgvDLTable.Item(5, I).Value = TempZeile(5) And _
                        dgvDLTable.Item(6, I).Value = TempZeile(6) And _
                        dgvDLTable.Item(7, I).Value = TempZeile(7) And _
                        dgvDLTable.Item(8, I).Value = TempZeile(8) And _
                        dgvDLTable.Item(9, I).Value = TempZeile(9) Then
                            dgvDLTable.Rows(I).Selected = True
                            Exit For
                        End If
                    Next
                End If

                ' ---------
                ' The following lines store the last input digits of the odometer reading in the global variable
                ' LastSelectedDigits() and marks the most often used number as default for autofill
                ' ---------

                If MainOptions.DriverLogSelectLastDigits = True Then
                    If Not IsNothing(LastSelectedDigits) Then
                        ' At most ten entries are kept: while the upper bound is 8 or less the
                        ' array grows by one, otherwise every entry shifts one place left,
                        ' dropping the oldest, and the last slot is reused.
                        If UBound(LastSelectedDigits) <= 8 Then
                            ReDim Preserve LastSelectedDigits(UBound(LastSelectedDigits) + 1)
                        Else
                            For I = 0 To UBound(LastSelectedDigits) - 1
                                LastSelectedDigits(I) = LastSelectedDigits(I + 1)
                            Next
                        End If
                    Else
                        ReDim LastSelectedDigits(0)
                    End If
                    ' The digit count of the distance text goes into the last slot, e.g. "125"
                    ' stores 3 and "0" stores 1.
                    LastSelectedDigits(UBound(LastSelectedDigits)) = Len(CStr(TempZeile(6)))

                    ' Always find last 10 mileage driven differences of the vehicle
                    If UBound(LastSelectedDigits) >= 3 Then
                        For I = 0 To 6
                            digit(I, 0) = I + 1
                            digit(I, 1) = 0
                        Next

                        For I = 0 To UBound(LastSelectedDigits)

                            ' Counts outside 1 to 7 are skipped so the index into digit stays in
                            ' range.
                            If LastSelectedDigits(I) > 0 And LastSelectedDigits(I) <= 7 Then
                                digit(LastSelectedDigits(I) - 1, 1) += 1
                            End If
                        Next

                        ' One digit is the starting candidate, and the strict less-than below
                        ' means a tie keeps the smaller digit count. E.g. a history 2,3,3,2,3
                        ' tallies 2 for two digits and 3 for three, so 3 is chosen; 2,3,3,2
                        ' chooses 2.
                        MostFrequentDigit = digit(0, 1)
                        MainOptions.DriverLogSelectedDigits = 1

                        For I = 0 To 6
                            If MostFrequentDigit < digit(I, 1) Then
                                MostFrequentDigit = digit(I, 1)
                                MainOptions.DriverLogSelectedDigits = I + 1
                            End If
                        Next
                    End If
                End If

                ' ----------
                ' Save historical entries if checked in options
                ' ----------

                If MainOptions.SaveNotes = True Then
                    ' Start and destination are saved under the same "_Location" key, so both feed
                    ' one list; empty boxes are skipped.
                    If txtDLFrom.Text <> "" Then
                        Bemerkung_Speichern(txtDLFrom.Text, TableDriverLog.TableName & "_Location")
                    End If
                    If txtDLTo.Text <> "" Then
                        Bemerkung_Speichern(txtDLTo.Text, TableDriverLog.TableName & "_Location")
                    End If
                    If txtPurpose.Text <> "" Then
                        Bemerkung_Speichern(txtPurpose.Text, TableDriverLog.TableName & "_Purpose")
                    End If
                    If txtPeopleVis.Text <> "" Then
                        Bemerkung_Speichern(txtPeopleVis.Text, TableDriverLog.TableName & "_PeopleVisited")
                    End If
                End If

                ' ----------
                ' Clean up the textboxes
                ' ----------

                NotShowRemarksStartLocation = False
                ' The four remark flags return to False together with the four text boxes cleared
                ' below; the mileage boxes are handled separately afterwards.
                NotShowRemarksDestination = False
                NotShowRemarksPurpose = False
                NotShowRemarksPeopleVisited = False

                txtDLFrom.Text = ""
                txtDLTo.Text = ""
                txtPurpose.Text = ""
                txtPeopleVis.Text = ""

                ' ----------
                ' Update the mileage of the default vehicle
                ' This will set the current end mileage as new start value and erase the end value
                ' ----------

                If Determine_RowIdxVehicle(MainOptions.DefVehID) > -1 Then
                    ' The vehicle's column 2 receives the end mileage and is read back into the
                    ' start box, and the end box copies it, so the next trip starts where this one
                    ' ended; e.g. end 12605 leaves both boxes at 12605. If no default vehicle row
                    ' is found, both boxes keep their values.
                    TableVehicles.Rows(Determine_RowIdxVehicle(MainOptions.DefVehID)).Item(2) = CInt(txtMileageEnd.Text)
                    txtMileageStart.Text = TableVehicles.Rows(Determine_RowIdxVehicle(MainOptions.DefVehID)).Item(2)
                    txtMileageEnd.Text = txtMileageStart.Text
                End If
            Else
                ' Any language other than English falls back to the German text.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Der eingegebene Tachometerstand am Ende der Fahrt ist kleiner als am Anfang. Bitte korrigieren!", , MsgTitle)
                    Case "English"
                        MsgBox("The entered mileage at the end of the drive is lower than at the beginning. Please correct!", , MsgTitle)
                    Case Else
                        MsgBox("Der eingegebene Tachometerstandam Ende der Fahrt ist kleiner als am Anfang. Bitte korrigieren!", , MsgTitle)
                End Select
                txtMileageEnd.Focus()
                ' After focusing, the end box's click handler is run as if the box had been
                ' clicked.
                txtMileageEnd_Click(sender, e)
            End If
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte geben Sie die korrekten Tachometerstӓnde für Start und Ende der Fahrt ein!", , MsgTitle)
                Case "English"
                    MsgBox("Please enter the correct mileages for start and end of the drive!", , MsgTitle)
                Case Else
                    MsgBox("Bitte geben Sie die korrekten Tachometerstӓnde für Start und Ende der Fahrt ein!", , MsgTitle)
            End Select
            ' With both boxes empty the start box gets focus; otherwise the end box, which is then
            ' the empty one, gets it.
            If txtMileageStart.Text = "" Then
                txtMileageStart.Focus()
            Else
                txtMileageEnd.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the selected log entry in frmDriverLogChangeItem; on save, the old table row is
    ''' removed and the edited one inserted the same way as in btnAdd_Click. Nothing happens when no
    ''' grid row is selected.
    ''' </summary>
    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        Dim frmDLC As New frmDriverLogChangeItem
        Dim I As Integer = 0
        Dim SelRow As Integer = -1
        Dim TempZeile As DataRow = Nothing
        Dim Datum() As String = Nothing

        Dim Found As Boolean = False

        ' ----------
        ' Find selected row
        ' ----------

        If dgvDLTable.Rows.Count > 0 Then
            ' SelRow becomes the lowest selected grid index; any other selected rows are ignored.
            For I = 0 To dgvDLTable.Rows.Count - 1
                If dgvDLTable.Rows(I).Selected = True Then
                    SelRow = I
                    Exit For
                End If
            Next
        End If

        ' ----------
        ' Read the data from the DataGridView and store in the new Frame
        ' ----------

        If SelRow > -1 Then
            Try

                ' Split the value of dummycell1 into a date part and a time part
                ' Dummy = Date | Time
                Datum = Split(dgvDLTable.Item(0, SelRow).Value, "|")
                ' Splitting on the bar leaves the date with a trailing space and the time with a
                ' leading one, so "D | T" becomes "D", three spaces, "T" before being assigned. A
                ' cell without a bar has no Datum(1) and raises an exception, which the Catch
                ' below handles.
                frmDLC.StartDate = Datum(0) & " " & Datum(1)

                Datum = Split(dgvDLTable.Item(1, SelRow).Value, "|")
                frmDLC.EndDate = Datum(0) & " " & Datum(1)

                frmDLC.StartLocation = dgvDLTable.Item(2, SelRow).Value
                frmDLC.StartKm = dgvDLTable.Item(3, SelRow).Value

                frmDLC.Destination = dgvDLTable.Item(4, SelRow).Value
                frmDLC.EndKm = dgvDLTable.Item(5, SelRow).Value

                ' Both "private" and "privat" map to Type 1; every other type text maps to 0.
                If dgvDLTable.Item(7, SelRow).Value = "private" Or dgvDLTable.Item(7, SelRow).Value = "privat" Then
                    frmDLC.Type = 1
                Else
                    frmDLC.Type = 0
                End If

                frmDLC.Purpose = dgvDLTable.Item(8, SelRow).Value
                frmDLC.PeopleVisited = dgvDLTable.Item(9, SelRow).Value

                frmDLC.ShowDialog()

                ' The table changes only when the dialog closes with SaveChanges set.
                If frmDLC.SaveChanges = True Then
                    If Not IsNothing(TableDriverLog) Then
                        If TableDriverLog.Rows.Count > 0 Then
                            For I = 0 To TableDriverLog.Rows.Count - 1
                                ' The old table row is found by comparing all ten cells of the
                                ' grid row, which has not been refreshed yet; the first full match
                                ' is removed. If none matches, nothing is removed and the edited
                                ' row is simply added.
                                If dgvDLTable.Item(0, SelRow).Value = TableDriverLog.Rows(I).Item(0) And _
                                dgvDLTable.Item(1, SelRow).Value = TableDriverLog.Rows(I).Item(1) And _
                                dgvDLTable.Item(2, SelRow).Value = TableDriverLog.Rows(I).Item(2) And _
                                dgvDLTable.Item(3, SelRow).Value = TableDriverLog.Rows(I).Item(3) And _
                                dgvDLTable.Item(4, SelRow).Value = TableDriverLog.Rows(I).Item(4) And _
                                dgvDLTable.Item(5, SelRow).Value = TableDriverLog.Rows(I).Item(5) And _
                                dgvDLTable.Item(6, SelRow).Value = TableDriverLog.Rows(I).Item(6) And _
                                dgvDLTable.Item(7, SelRow).Value = TableDriverLog.Rows(I).Item(7) And _
                                dgvDLTable.Item(8, SelRow).Value = TableDriverLog.Rows(I).Item(8) And _
                                dgvDLTable.Item(9, SelRow).Value = TableDriverLog.Rows(I).Item(9) Then
                                    TableDriverLog.Rows.RemoveAt(I)
                                    Exit For
                                End If
                            Next
                        End If
                    End If


                    TempZeile = TableDriverLog.NewRow

                    ' The date comes from the dialog's StartDate and EndDate, while the time comes
                    ' from its time pickers' Value in their own format (a closed dialog's Text is empty).
                    TempZeile(0) = CStr(frmDLC.StartDate.Date) & " | " & frmDLC.dtpDLTimeStart.Value.ToString(frmDLC.dtpDLTimeStart.CustomFormat)
                    TempZeile(1) = CStr(frmDLC.EndDate.Date) & " | " & frmDLC.dtpDLTimeEnd.Value.ToString(frmDLC.dtpDLTimeEnd.CustomFormat)
                    TempZeile(2) = frmDLC.StartLocation
                    TempZeile(3) = frmDLC.StartKm
                    TempZeile(4) = frmDLC.Destination
                    TempZeile(5) = frmDLC.EndKm
                    ' The distance is recomputed from the dialog's EndKm and StartKm, e.g. 12605
                    ' and 12480 give "125".
                    TempZeile(6) = CStr(frmDLC.EndKm - frmDLC.StartKm)
                    TempZeile(7) = frmDLC.cmbDLType.Text
                    TempZeile(8) = frmDLC.Purpose
                    TempZeile(9) = frmDLC.PeopleVisited

                    ' SelRow still holds the grid index found above; resetting it to -1 keeps that
                    ' index from being used as a table insert position.
                    SelRow = -1

                    SelZeile_Einfuegen_Fahrtenbuch(SelRow, TempZeile, Found, True)

                    If SelRow > -1 And Found = False Then
                        TableDriverLog.Rows.InsertAt(TempZeile, SelRow)
                    Else
                        TableDriverLog.Rows.Add(TempZeile)
                    End If

                    ' The same refresh and reselect sequence as in btnAdd_Click follows.
                    cmbPeriod_SelectedIndexChanged(sender, e)
                    Show_DriverLog()

                    If dgvDLTable.Rows.Count > 0 Then
                        If dgvDLTable.SelectedRows.Count > 0 Then
                            For I = 0 To dgvDLTable.SelectedRows.Count - 1
                                dgvDLTable.SelectedRows(0).Selected = False
                            Next
                        End If

                        For I = 0 To dgvDLTable.Rows.Count - 1
                            If dgvDLTable.Item(0, I).Value = TempZeile(0) And _
                            dgvDLTable.Item(1, I).Value = TempZeile(1) And _
                            dgvDLTable.Item(2, I).Value = TempZeile(2) And _
                            dgvDLTable.Item(3, I).Value = TempZeile(3) And _
                            dgvDLTable.Item(4, I).Value = TempZeile(4) And _
                            dgvDLTable.Item(5, I).Value = TempZeile(5) And _
                            dgvDLTable.Item(6, I).Value = TempZeile(6) And _
                            dgvDLTable.Item(7, I).Value = TempZeile(7) And _
                            dgvDLTable.Item(8, I).Value = TempZeile(8) And _
                            dgvDLTable.Item(9, I).Value = TempZeile(9) Then
                                dgvDLTable.Rows(I).Selected = True
                                Exit For
                            End If
                        Next
                    End If
                End If

            Catch ex As Exception
                ' Any exception while reading the grid, running the dialog or updating the table
                ' ends the handler with only its message shown.
                MsgBox(ex.Message, , MsgTitle)
            End Try
        End If

    End Sub



End Class
