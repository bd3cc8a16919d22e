' Handles the entry controls and grid of the driver log form. The date and time pickers keep start
' and end in order, the mileage boxes pre-select their trailing digits, and the text boxes move
' focus on Enter and call Bemerkung_Vorschlagen as the user types. Each TextChanged handler passes
' the text and caret position through a Kontr_TextBox_ helper and writes both back. The
' NotShowRemarks flags are shared by each box's KeyPress, KeyUp and TextChanged handlers:
' backspace turns suggestions off, and emptying the box turns them on again. Closing the form
' stores the most frequent mileage length of recent entries and the grid column widths in
' MainOptions, and selecting grid rows fills a summary label.
Partial Public Class frmDriverLog
    Inherits System.Windows.Forms.Form

#Region "Variablen"

#End Region

    ''' <summary>
    ''' The digit statistics run only when DriverLogSelectLastDigits is on and LastSelectedDigits is
    ''' Nothing or has fewer than four elements (UBound below 3); the column widths are stored on
    ''' every close regardless.
    ''' </summary>
    Private Sub frmDriverLog_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '*** Determine most used digits for mileage
        Dim DetermineNewDigits As Boolean = False
        ' Grows by one element per inspected row and holds the string length of column 6 of that
        ' row.
        Dim DigitCount() As Integer = Nothing
        Dim DigitsUsed As Integer = 0
        Dim MyCounter As Integer = 0
        ' Row k holds the length k+1 in column 0 and, in column 1, how many recent entries had
        ' that length, so lengths 1 to 7 are counted.
        Dim DigitCounter(6, 1) As Integer
        ' Running maximum of the counts while the most frequent length is searched.
        Dim DefaultDigits As Integer = 0

        If MainOptions.DriverLogSelectLastDigits = True Then
            If IsNothing(LastSelectedDigits) = False Then
                If UBound(LastSelectedDigits) < 3 Then
                    DetermineNewDigits = True
                End If
            Else
                DetermineNewDigits = True
            End If

            If DetermineNewDigits = True Then
                If IsNothing(TableDriverLog) = False Then
                    If TableDriverLog.Rows.Count > 0 Then
                        'Only check last 8 entries
                        If TableDriverLog.Rows.Count < 8 Then
                            DigitsUsed = TableDriverLog.Rows.Count
                        Else
                            DigitsUsed = 8
                        End If

                        ' With 20 rows the loop covers rows 12 to 19; with 5 rows it covers rows 0
                        ' to 4.
                        Dim StartRecord As Integer = TableDriverLog.Rows.Count - DigitsUsed
                        For MyCounter = StartRecord To TableDriverLog.Rows.Count - 1
                            If IsNothing(DigitCount) = False Then
                                ' ReDim Preserve keeps the lengths already collected while adding
                                ' one slot at the end.
                                ReDim Preserve DigitCount(UBound(DigitCount) + 1)
                            Else
                                ReDim DigitCount(0)
                            End If
                            ' The cell is measured as text, so a value 123456 counts as 6 digits.
                            DigitCount(UBound(DigitCount)) = Len(CStr(TableDriverLog.Rows(MyCounter).Item(6)))
                        Next

                        If IsNothing(DigitCount) = False Then
                            'Init Array for Max-finding
                            For MyCounter = 0 To 6
                                DigitCounter(MyCounter, 0) = MyCounter + 1
                                DigitCounter(MyCounter, 1) = 0
                            Next
                            'Count digit appearence
                            For MyCounter = 0 To UBound(DigitCount)
                                ' Lengths of 0 or above 7 are skipped, because DigitCounter has
                                ' only seven rows and the index length-1 would leave its range.
                                If DigitCount(MyCounter) > 0 And DigitCount(MyCounter) <= 7 Then
                                    DigitCounter(DigitCount(MyCounter) - 1, 1) += 1
                                End If
                            Next
                            ' Starts from the count for length 1, so the result stays one digit
                            ' when no other length has a higher count, including when every length
                            ' was skipped.
                            DefaultDigits = DigitCounter(0, 1)
                            MainOptions.DriverLogSelectedDigits = 1
                            'Find highest number
                            For MyCounter = 0 To 6
                                ' The strict comparison keeps the shorter length on a tie.
                                ' Example: lengths 5,5,6,6,6,5,6,6 give 3 for five and 5 for six,
                                ' so DriverLogSelectedDigits becomes 6; with four of each it stays
                                ' 5.
                                If DefaultDigits < DigitCounter(MyCounter, 1) Then
                                    DefaultDigits = DigitCounter(MyCounter, 1)
                                    MainOptions.DriverLogSelectedDigits = MyCounter + 1
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If
        ' Widths are read by position only when the grid has exactly ten columns, so each index
        ' maps to the option named beside it; otherwise the stored widths stay unchanged.
        If Me.dgvDLTable.ColumnCount = 10 Then
            MainOptions.ColWidthStart = Me.dgvDLTable.Columns.Item(0).Width
            MainOptions.ColWidthEnd = Me.dgvDLTable.Columns.Item(1).Width
            MainOptions.ColWidthStartLocation = Me.dgvDLTable.Columns.Item(2).Width
            MainOptions.ColwidthStartKm = Me.dgvDLTable.Columns.Item(3).Width
            MainOptions.ColWidthDestination = Me.dgvDLTable.Columns.Item(4).Width
            MainOptions.ColWidthEndKm = Me.dgvDLTable.Columns.Item(5).Width
            MainOptions.ColWidthKmDriven = Me.dgvDLTable.Columns.Item(6).Width
            MainOptions.ColWidthType = Me.dgvDLTable.Columns.Item(7).Width
            MainOptions.ColWidthPurpose = Me.dgvDLTable.Columns.Item(8).Width
            MainOptions.ColWidthPeopleVisited = Me.dgvDLTable.Columns.Item(9).Width
        End If

    End Sub

    ''' <summary>
    ''' Moving the start date drags the end date to it; dtpDLEnd_ValueChanged then finds end equal
    ''' to start and changes nothing back.
    ''' </summary>
    Private Sub dtpDLStart_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpDLStart.ValueChanged
        'First date will always be the smaller one
        Me.dtpDLEnd.Value = Me.dtpDLStart.Value
        ' Index 0 reloads when the month or the year differs from StartDate, index 1 only when the
        ' year differs; any other index reloads nothing here.
        If Me.cmbPeriod.SelectedIndex = 0 Then
            If Me.dtpDLStart.Value.Month <> Me.StartDate.Month Or (Me.dtpDLStart.Value.Month = Me.StartDate.Month And Me.dtpDLStart.Value.Year <> Me.StartDate.Year) Then
                ' The range is recalculated before Show_DriverLog, so the refresh runs with the
                ' new StartDate and EndDate.
                Call Determine_StartEndDates_DriverLog(Me.StartDate, Me.EndDate, Me.cmbPeriod, True)
                Call Show_DriverLog()
            End If
        ElseIf Me.cmbPeriod.SelectedIndex = 1 Then
            If Me.dtpDLStart.Value.Year <> Me.StartDate.Year Then
                Call Determine_StartEndDates_DriverLog(Me.StartDate, Me.EndDate, Me.cmbPeriod, True)
                Call Show_DriverLog()
            End If
        End If

    End Sub

    Private Sub dtpDLEnd_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpDLEnd.ValueChanged
        ' Keeps start no later than end; setting start then sets end to the same value through
        ' dtpDLStart_ValueChanged.
        If Me.dtpDLEnd.Value < Me.dtpDLStart.Value Then
            Me.dtpDLStart.Value = Me.dtpDLEnd.Value
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking either label runs the same handler as the options button.
    ''' </summary>
    Private Sub lblPurpose_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblPurpose.DoubleClick
        Call Me.btnOptions_Click(sender, e)
    End Sub

    Private Sub lblPeopleVis_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblPeopleVis.DoubleClick
        Call Me.btnOptions_Click(sender, e)
    End Sub

    Private Sub dtpDLTimeStart_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpDLTimeStart.ValueChanged
        ' Times are kept in order only when both dates fall on the same day; across different days
        ' any pair of times is allowed.
        If Me.dtpDLStart.Value.Date = Me.dtpDLEnd.Value.Date Then
            If Me.dtpDLTimeStart.Value > Me.dtpDLTimeEnd.Value Then
                Me.dtpDLTimeEnd.Value = Me.dtpDLTimeStart.Value
            End If
        End If
    End Sub

    Private Sub dtpDLTimeEnd_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpDLTimeEnd.ValueChanged
        ' Mirror of dtpDLTimeStart_ValueChanged: an end time before the start time pulls the start
        ' time back to it.
        If Me.dtpDLStart.Value.Date = Me.dtpDLEnd.Value.Date Then
            If Me.dtpDLTimeEnd.Value < Me.dtpDLTimeStart.Value Then
                Me.dtpDLTimeStart.Value = Me.dtpDLTimeEnd.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Example: text "123456" with DriverLogSelectedDigits 3 gives SelectionStart 3 and length 3,
    ''' selecting "456" so typing replaces only the last digits.
    ''' </summary>
    Private Sub txtMileageStart_Click(sender As System.Object, e As System.EventArgs) Handles txtMileageStart.Click
        'Pre-selects last digits of mileage depending on dgvDLTable
        If Len(Me.txtMileageStart.Text) >= MainOptions.DriverLogSelectedDigits Then
            Me.txtMileageStart.SelectionStart = Len(Me.txtMileageStart.Text) - MainOptions.DriverLogSelectedDigits
            Me.txtMileageStart.SelectionLength = MainOptions.DriverLogSelectedDigits
        Else
            ' Text shorter than the digit count, including empty text, is selected whole.
            Me.txtMileageStart.SelectAll()
        End If
    End Sub

    Private Sub txtMileageStart_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMileageStart.KeyPress
        ' Enter walks the entry order: start mileage, start location, end mileage, destination,
        ' purpose, people visited, and finally the add button.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtDLFrom.Focus()
        End If
    End Sub

    Private Sub txtMileageStart_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMileageStart.TextChanged
        Dim Text As String
        Dim SelStart As Integer

        ' The caret position is read before the text is processed and put back after the text is
        ' assigned, so the caret stays where the user was typing.
        SelStart = Me.txtMileageStart.SelectionStart
        Text = Me.txtMileageStart.Text
        ' Text and SelStart are handed to Kontr_TextBox_Integer and both are then written back to
        ' the box.
        Call Kontr_TextBox_Integer(Text, SelStart)
        Me.txtMileageStart.Text = Text
        Me.txtMileageStart.SelectionStart = SelStart
    End Sub

    ''' <summary>
    ''' Same trailing-digit selection as txtMileageStart_Click, using the same
    ''' DriverLogSelectedDigits value.
    ''' </summary>
    Private Sub txtMileageEnd_Click(sender As System.Object, e As System.EventArgs) Handles txtMileageEnd.Click
        'Pre-selects last digits of mileage depending on dgvDLTable
        If Len(Me.txtMileageEnd.Text) >= MainOptions.DriverLogSelectedDigits Then
            Me.txtMileageEnd.SelectionStart = Len(Me.txtMileageEnd.Text) - MainOptions.DriverLogSelectedDigits
            Me.txtMileageEnd.SelectionLength = MainOptions.DriverLogSelectedDigits
        Else
            Me.txtMileageEnd.SelectAll()
        End If
    End Sub

    Private Sub txtMileageEnd_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMileageEnd.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtDLTo.Focus()
        End If
    End Sub

    Private Sub txtDLFrom_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDLFrom.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' The click handler is called as well because moving focus by code does not raise
            ' Click, and the trailing-digit selection would otherwise not be applied.
            Me.txtMileageEnd.Focus()
            Call Me.txtMileageEnd_Click(sender, e)
        ElseIf e.KeyChar = ChrW(Keys.Back) Then
            ' Backspace suppresses suggestions for this box until its text is emptied in
            ' txtDLFrom_TextChanged.
            Me.NotShowRemarksStartLocation = True
        End If
    End Sub

    Private Sub txtDLFrom_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDLFrom.KeyUp
        ' A suggestion call needs non-empty text, SaveNotes switched on and the flag not set by
        ' backspace.
        If Me.txtDLFrom.Text <> "" And MainOptions.SaveNotes = True Then
            If Me.NotShowRemarksStartLocation = False Then
                ' Start location and destination both pass the table name plus "_Location", so
                ' they share the same key for Bemerkung_Vorschlagen.
                Call Bemerkung_Vorschlagen(Me.txtDLFrom, TableDriverLog.TableName & "_Location")
            End If
        End If
    End Sub

    Private Sub txtDLFrom_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDLFrom.TextChanged
        Dim Text As String
        Dim SelStart As Integer
        ' Characters handed to Kontr_TextBox_PreventChar; the same three are used for every
        ' free-text field of this form.
        Dim Zeichen(0 To 2) As String

        Zeichen(0) = ";"
        Zeichen(1) = "<"
        Zeichen(2) = ">"

        SelStart = Me.txtDLFrom.SelectionStart
        Text = Me.txtDLFrom.Text
        Call Kontr_TextBox_PreventChar(Text, SelStart, Zeichen)
        Me.txtDLFrom.Text = Text
        Me.txtDLFrom.SelectionStart = SelStart

        ' An emptied box re-enables suggestions for the next text typed.
        If Me.txtDLFrom.Text = "" Then
            Me.NotShowRemarksStartLocation = False
        End If

    End Sub

    Private Sub txtPurpose_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPurpose.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtPeopleVis.Focus()
        ElseIf e.KeyChar = ChrW(Keys.Back) Then
            ' Backspace suppresses suggestions for purpose until txtPurpose_TextChanged sees the
            ' box empty.
            Me.NotShowRemarksPurpose = True
        End If
    End Sub

    Private Sub txtPurpose_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPurpose.KeyUp
        If Me.txtPurpose.Text <> "" And MainOptions.SaveNotes = True Then
            If Me.NotShowRemarksPurpose = False Then
                ' Purpose uses its own "_Purpose" key, separate from the locations.
                Call Bemerkung_Vorschlagen(Me.txtPurpose, TableDriverLog.TableName & "_Purpose")
            End If
        End If
    End Sub

    Private Sub txtPurpose_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPurpose.TextChanged
        Dim Text As String
        Dim SelStart As Integer
        Dim Zeichen(0 To 2) As String

        Zeichen(0) = ";"
        Zeichen(1) = "<"
        Zeichen(2) = ">"

        SelStart = Me.txtPurpose.SelectionStart
        Text = Me.txtPurpose.Text
        Call Kontr_TextBox_PreventChar(Text, SelStart, Zeichen)
        Me.txtPurpose.Text = Text
        Me.txtPurpose.SelectionStart = SelStart

        If Me.txtPurpose.Text = "" Then
            Me.NotShowRemarksPurpose = False
        End If
    End Sub

    Private Sub txtDLTo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDLTo.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtPurpose.Focus()
        ElseIf e.KeyChar = ChrW(Keys.Back) Then
            ' Backspace suppresses destination suggestions until txtDLTo_TextChanged sees the box
            ' empty.
            Me.NotShowRemarksDestination = True
        End If
    End Sub

    Private Sub txtDLTo_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDLTo.KeyUp
        If Me.txtDLTo.Text <> "" And MainOptions.SaveNotes = True Then
            If Me.NotShowRemarksDestination = False Then
                Call Bemerkung_Vorschlagen(Me.txtDLTo, TableDriverLog.TableName & "_Location")
            End If
        End If
    End Sub

    Private Sub txtDLTo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDLTo.TextChanged
        Dim Text As String
        Dim SelStart As Integer
        Dim Zeichen(0 To 2) As String

        Zeichen(0) = ";"
        Zeichen(1) = "<"
        Zeichen(2) = ">"

        SelStart = Me.txtDLTo.SelectionStart
        Text = Me.txtDLTo.Text
        Call Kontr_TextBox_PreventChar(Text, SelStart, Zeichen)
        Me.txtDLTo.Text = Text
        Me.txtDLTo.SelectionStart = SelStart

        If Me.txtDLTo.Text = "" Then
            Me.NotShowRemarksDestination = False
        End If
    End Sub

    Private Sub txtPeopleVis_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeopleVis.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Enter in the last field acts like the add button.
            Call Me.btnAdd_Click(sender, e)
        ElseIf e.KeyChar = ChrW(Keys.Back) Then
            ' Backspace suppresses suggestions for this box until txtPeopleVis_TextChanged sees it
            ' empty.
            Me.NotShowRemarksPeopleVisited = True
        End If
    End Sub

    Private Sub txtPeopleVis_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPeopleVis.KeyUp
        If Me.txtPeopleVis.Text <> "" And MainOptions.SaveNotes = True Then
            If Me.NotShowRemarksPeopleVisited = False Then
                ' People visited use their own "_PeopleVisited" key.
                Call Bemerkung_Vorschlagen(Me.txtPeopleVis, TableDriverLog.TableName & "_PeopleVisited")
            End If
        End If
    End Sub

    Private Sub txtPeopleVis_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPeopleVis.TextChanged
        Dim Text As String
        Dim SelStart As Integer
        Dim Zeichen(0 To 2) As String

        Zeichen(0) = ";"
        Zeichen(1) = "<"
        Zeichen(2) = ">"

        SelStart = Me.txtPeopleVis.SelectionStart
        Text = Me.txtPeopleVis.Text
        Call Kontr_TextBox_PreventChar(Text, SelStart, Zeichen)
        Me.txtPeopleVis.Text = Text
        Me.txtPeopleVis.SelectionStart = SelStart

        If Me.txtPeopleVis.Text = "" Then
            Me.NotShowRemarksPeopleVisited = False
        End If
    End Sub

    ''' <summary>
    ''' Same caret-preserving pass through Kontr_TextBox_Integer as txtMileageStart_TextChanged.
    ''' </summary>
    Private Sub txtMileageEnd_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMileageEnd.TextChanged
        Dim Text As String
        Dim SelStart As Integer

        SelStart = Me.txtMileageEnd.SelectionStart
        Text = Me.txtMileageEnd.Text
        Call Kontr_TextBox_Integer(Text, SelStart)
        Me.txtMileageEnd.Text = Text
        Me.txtMileageEnd.SelectionStart = SelStart
    End Sub

    Private Sub cmbDLType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbDLType.SelectedIndexChanged
        ' The index rather than the item text is stored, so the option depends on the order of the
        ' items in cmbDLType.
        MainOptions.DriverLogType = Me.cmbDLType.SelectedIndex
    End Sub

    Private Sub cmnResetColWidth_Click(sender As System.Object, e As System.EventArgs) Handles cmnResetColWidth.Click

        ' All ten widths are set back to the Default values first, and Show_DriverLog is called
        ' once afterwards.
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

        Show_DriverLog()

    End Sub

    Private Sub dgvDLTable_DoubleClick(sender As System.Object, e As System.EventArgs) Handles dgvDLTable.DoubleClick
        ' Double-clicking the grid acts like the change button.
        Call Me.btnChange_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Only the first and last selected rows by position are used, so in a selection with gaps the
    ''' distance and date span cover the rows in between as well.
    ''' </summary>
    Private Sub dgvDLTable_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvDLTable.SelectionChanged
        'Show Summary of selected Rows (mileage traveled)
        Dim MyCounter As Integer
        Dim LastLine As Integer
        Dim Mileage As Integer = -1
        Dim StartString() As String = Nothing
        Dim Start As Date
        Dim StartCounter As Integer = 0
        Dim EndDate As Date

        If Me.dgvDLTable.Rows.Count > 0 Then
            For MyCounter = 0 To Me.dgvDLTable.Rows.Count - 1
                If Me.dgvDLTable.Rows.Item(MyCounter).Selected = True Then
                    ' If no row is marked Selected, StartCounter stays 0 and LastLine keeps its
                    ' default 0, so the first row is used for both ends.
                    StartCounter = MyCounter
                    Exit For
                End If
            Next
            For MyCounter = StartCounter To Me.dgvDLTable.Rows.Count - 1
                If Me.dgvDLTable.Rows.Item(MyCounter).Selected = True Then
                    LastLine = MyCounter
                End If
            Next
            ' Distance is column 5 of the last selected row minus column 3 of the first: a start
            ' of 12000 and an end of 12150 give 150.
            Mileage = CInt(Me.dgvDLTable.Item(5, LastLine).Value) - CInt(Me.dgvDLTable.Item(3, StartCounter).Value)

            ' Only the part before the first "|" in the start and end cells is converted with
            ' CDate.
            StartString = Split(CStr(Me.dgvDLTable.Item(0, StartCounter).Value), "|")
            Start = CDate(StartString(0))
            StartString = Split(CStr(Me.dgvDLTable.Item(1, LastLine).Value), "|")
            EndDate = CDate(StartString(0))

            ' Any language other than "English" gets the German text, as in every Case Else branch
            ' below.
            Select Case MainOptions.Language
                Case "Deutsch"
                    If Me.dgvDLTable.SelectedRows.Count = 1 Then
                        Me.lblSummary.Text = "1 Fahrt selektiert / "
                    Else
                        Me.lblSummary.Text = Me.dgvDLTable.SelectedRows.Count & " Fahrten selektiert / "
                    End If
                Case "English"
                    If Me.dgvDLTable.SelectedRows.Count = 1 Then
                        Me.lblSummary.Text = "1 journey selected / "
                    Else
                        Me.lblSummary.Text = Me.dgvDLTable.SelectedRows.Count & " journeys selected / "
                    End If
                Case Else
                    If Me.dgvDLTable.SelectedRows.Count = 1 Then
                        Me.lblSummary.Text = "1 Fahrt selektiert / "
                    Else
                        Me.lblSummary.Text = Me.dgvDLTable.SelectedRows.Count & " Fahrten selektiert / "
                    End If
            End Select

            ' An end date before the start date shows an error text instead of the range.
            If Start <= EndDate Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        ' Equal start and end show a single date with "am" or "on" instead of a
                        ' range.
                        If Start = EndDate Then
                            Me.lblSummary.Text = Me.lblSummary.Text & "am " & CStr(Start) & " / "
                        Else
                            Me.lblSummary.Text = Me.lblSummary.Text & Start & " - " & EndDate & " / "
                        End If
                    Case "English"
                        If Start = EndDate Then
                            Me.lblSummary.Text = Me.lblSummary.Text & "on " & CStr(Start) & " / "
                        Else
                            Me.lblSummary.Text = Me.lblSummary.Text & Start & " - " & EndDate & " / "
                        End If
                    Case Else
                        If Start = EndDate Then
                            Me.lblSummary.Text = Me.lblSummary.Text & "am " & CStr(Start) & " / "
                        Else
                            Me.lblSummary.Text = Me.lblSummary.Text & Start & " - " & EndDate & " / "
                        End If
                End Select
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Me.lblSummary.Text = Me.lblSummary.Text & "Fehler bei Datumsberechnung"
                    Case "English"
                        Me.lblSummary.Text = Me.lblSummary.Text & "Error in date calculation"
                    Case Else
                        Me.lblSummary.Text = Me.lblSummary.Text & "Fehler bei Datumsberechnung"
                End Select
            End If

            ' Any negative difference, such as an end reading below the start reading, selects the
            ' calculation-not-possible text instead of a distance.
            If Mileage > -1 Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Me.lblSummary.Text = Me.lblSummary.Text & "insgesamt " & Mileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & " gefahren"
                    Case "English"
                        Me.lblSummary.Text = Me.lblSummary.Text & "total " & Mileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & " traveled"
                    Case Else
                        Me.lblSummary.Text = Me.lblSummary.Text & "insgesamt " & Mileage & " " & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & " gefahren"
                End Select
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Me.lblSummary.Text = Me.lblSummary.Text & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & " Berechnung nicht mӧglich"
                    Case "English"
                        Me.lblSummary.Text = Me.lblSummary.Text & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & " calculation not possible"
                    Case Else
                        Me.lblSummary.Text = Me.lblSummary.Text & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & " Berechnung nicht mӧglich"
                End Select
            End If
        Else
            ' An empty grid clears the summary.
            Me.lblSummary.Text = ""
        End If

    End Sub

End Class
