''' <summary>
''' A confirmation dialog that lists the pending carry-over expenses from
''' TableCarryOverExpensesCurrent in a grid with one checkbox per row, all of them checked at first.
''' On load, Show_Table_CarryOverCurrent builds a temporary table and binds it to dgvCarryOver, and
''' btnSelect toggles every checkbox at once. OK copies each checked row into TableExpenses and
''' deletes the matching entry of each unchecked row from TableCarryOverExpenses. If chkIncExpFix is
''' cleared, it also switches off MainOptions.CarryOverFixCosts. Cancel closes the dialog without
''' touching any table or option.
''' </summary>
Public Class frmConfirmCarryOverExp
#Region "Private Variables"
    ''' <summary>
    ''' Rebuilt on each load and bound as the grid's DataSource, so a grid column index equals a
    ''' column index here: 0 checkbox, 1 category, 2 date, 3 remarks, 4 amount, 5 currency.
    ''' </summary>
    Private TempTableCarryOverExpCurr As DataTable
#End Region
#Region "Form Methods"
    ''' <summary>
    ''' The table must be built before the row-count check below, because the check reads the field
    ''' that Show_Table_CarryOverCurrent creates. The window is placed 100 units right of and below
    ''' MainOptions' start position.
    ''' </summary>
    Private Sub frmConfirmCarryOver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set language
        Set_Language_frmConfirmCarryOverIncExpFix()
        'populate datagridview with current value (use temp table)
        Show_Table_CarryOverCurrent()
        'set location
        Me.Location = New Point(MainOptions.StartPosX + 100.0F, MainOptions.StartPosY + 100.0F)
        'initialize check box
        chkIncExpFix.Checked = True
        'button select
        If Not IsNothing(TempTableCarryOverExpCurr) Then
            ' With no rows there is nothing to toggle, so btnSelect is enabled only when the table
            ' holds at least one row.
            If TempTableCarryOverExpCurr.Rows.Count > 0 Then
                btnSelect.Enabled = True
            Else
                btnSelect.Enabled = False
            End If
        Else
            btnSelect.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Chooses check or uncheck from the button's current caption and then flips the caption.
    ''' Set_Language gives the button its de-select text and every row starts checked, so the first
    ''' click unchecks all rows.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        'check and uncheck all entries
        Dim CheckValue As Boolean = False
        Dim i As Integer = 0
        ' Only the two exact "select all" captions lead to checking; any other caption, including
        ' the initial one, takes the uncheck branch.
        If btnSelect.Text = "Alles auswӓhlen" Or btnSelect.Text = "Select all" Then
            CheckValue = True
            'button change
            Select Case MainOptions.Language
                Case Is = "Deutsch"
                    btnSelect.Text = "Alles abwӓhlen"
                Case Is = "English"
                    btnSelect.Text = "De-select all"
                Case Else
                    btnSelect.Text = "Alles abwӓhlen"
            End Select
        Else
            CheckValue = False
            'button change
            Select Case MainOptions.Language
                Case Is = "Deutsch"
                    btnSelect.Text = "Alles auswӓhlen"
                Case Is = "English"
                    btnSelect.Text = "Select all"
                Case Else
                    btnSelect.Text = "Alles auswӓhlen"
            End Select
        End If
        'check/uncheck all entries
        If dgvCarryOver.Rows.Count > 0 Then
            For i = 0 To dgvCarryOver.Rows.Count - 1 Step 1
                ' Column 0 is the Boolean column of the bound table and the only column that is
                ' not read-only, so this sets the checkbox that btnOK_Click reads.
                dgvCarryOver.Item(0, i).Value = CheckValue
            Next
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'neither take over nor set option of automatically taking all fix expenses over
        Me.Close()
    End Sub
    ''' <summary>
    ''' Walks every grid row once. A checked row is added to TableExpenses and leaves
    ''' TableCarryOverExpenses as it is. An unchecked row removes at most one matching entry from
    ''' TableCarryOverExpenses.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'write selected entries in table expenses and remove deselected ones from carry costs table
        Dim i As Integer, n As Integer
        Dim TempRow As DataRow = Nothing

        If dgvCarryOver.Rows.Count > 0 Then 'check only if there are entries
            For i = 0 To dgvCarryOver.Rows.Count - 1 Step 1 'check all rows of datagridview
                If dgvCarryOver.Item(0, i).Value = True Then
                    'transfer values from datagridview to table expenses
                    TempRow = TableExpenses.NewRow()
                    If dgvCarryOver.Item(1, i).Value <> "" Then
                        TempRow.Item(0) = dgvCarryOver.Item(1, i).Value
                    Else
                        TempRow.Item(0) = ""
                    End If
                    ' Column 2 of the grid has type Date, so CDate reads back the value written by
                    ' Show_Table_CarryOverCurrent.
                    TempRow.Item(1) = CDate(dgvCarryOver.Item(2, i).Value)
                    TempRow.Item(2) = 0
                    TempRow.Item(3) = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
                    TempRow.Item(4) = 0.0 'mileage
                    TempRow.Item(5) = Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount")
                    TempRow.Item(6) = False
                    If dgvCarryOver.Item(3, i).Value <> "" Then
                        TempRow.Item(7) = dgvCarryOver.Item(3, i).Value
                    Else
                        TempRow.Item(7) = ""
                    End If
                    ' Column 4 has type Single, so CSng keeps the amount, for example 12.5,
                    ' unchanged.
                    TempRow.Item(8) = CSng(dgvCarryOver.Item(4, i).Value)
                    TempRow.Item(9) = dgvCarryOver.Item(5, i).Value
                    TableExpenses.Rows.Add(TempRow)
                Else
                    'look for line to delete in table carryoverexpenses and remove it if not selected
                    If Not IsNothing(TableCarryOverExpenses) Then
                        If TableCarryOverExpenses.Rows.Count > 0 Then
                            For n = 0 To TableCarryOverExpenses.Rows.Count - 1 Step 1
                                ' Matches on category, remarks, amount and currency but not on
                                ' date. If two carry-over entries differ only in date, the first
                                ' one in table order is removed.
                                If (TableCarryOverExpenses.Rows(n).Item(0) = dgvCarryOver.Item(1, i).Value And TableCarryOverExpenses.Rows(n).Item(2) = dgvCarryOver.Item(3, i).Value _
                                                             And TableCarryOverExpenses.Rows(n).Item(3) = dgvCarryOver.Item(4, i).Value And TableCarryOverExpenses.Rows(n).Item(4) = dgvCarryOver.Item(5, i).Value) Then
                                    ' Exit For is needed after RemoveAt. The loop bound was fixed
                                    ' before the removal, so continuing would shift later rows and
                                    ' could run past the new end. It also limits each unchecked
                                    ' grid row to a single removal.
                                    TableCarryOverExpenses.Rows.RemoveAt(n)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        End If
        'retake or remove the decision of automatically carrying over selected fix expenses
        If chkIncExpFix.Checked = False Then
            MainOptions.CarryOverFixCosts = False
        End If
        'close the form
        Me.Close()
    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Any language other than "Deutsch" or "English" falls to Case Else and gets the German
    ''' captions. btnSelect starts with its de-select caption, which matches rows that begin
    ''' checked.
    ''' </summary>
    Private Sub Set_Language_frmConfirmCarryOverIncExpFix()
        'set captions of elements of frmConfirmCarryOverIncExpFix acc. to current language
        Select Case MainOptions.Language
            Case Is = "Deutsch"
                Me.Text = "Automatische Übernahme..."
                lblMsgText.Text = "Sie haben die Option gewӓhlt diverse fixe Ausgaben automatisch in definierten Zeitabstӓnden zu übernehmen." & vbLf & "Folgende Eintrӓge werden übernommen..."
                btnSelect.Text = "Alles abwӓhlen"
                chkIncExpFix.Text = "Fixe Ausgaben auch weiterhin automatisch übernehmen..."
                btnCancel.Text = "Abbrechen"
            Case Is = "English"
                Me.Text = "Automatic carry over..."
                lblMsgText.Text = "You have chosen the option to carry over selected fix expenses automatically in fixed time spans." & vbLf & "The following items will be carried over..."
                btnSelect.Text = "De-select all"
                chkIncExpFix.Text = "Keep on carrying over fix expenses in the future..."
                btnCancel.Text = "Cancel"
            Case Else
                Me.Text = "Automatische Übernahme..."
                lblMsgText.Text = "Sie haben die Option gewӓhlt diverse fixe Ausgaben automatisch in definierten Zeitabstӓnden zu übernehmen." & vbLf & "Folgende Eintrӓge werden übernommen..."
                btnSelect.Text = "Alles abwӓhlen"
                chkIncExpFix.Text = "Fixe Ausgaben auch weiterhin automatisch übernehmen..."
                btnCancel.Text = "Abbrechen"
        End Select
    End Sub
    ''' <summary>
    ''' Creates a fresh DataTable, fills it with one checked row per entry of
    ''' TableCarryOverExpensesCurrent, binds it to the grid and then formats the grid. If the source
    ''' table is Nothing or empty, the grid shows only headers.
    ''' </summary>
    Private Sub Show_Table_CarryOverCurrent()
        'show actual values of table carryoverexpenses in datagridview
        'the first column is just a check box. Values are only put into expenses, if checked respectively not put if not checked; none are forced
        Dim i As Integer = 0
        Dim TempRow As DataRow = Nothing
        ' A new table on each call replaces the previous one, so repeated loads never pile up
        ' duplicate rows.
        TempTableCarryOverExpCurr = New DataTable()
        'set up structure: header of columns
        Select Case MainOptions.Language
            Case Is = "Deutsch"
                ' Only the header text depends on the language. All other code addresses columns
                ' by index, so the order of these six columns must stay the same in every branch.
                TempTableCarryOverExpCurr.Columns.Add("Übernehmen")
                TempTableCarryOverExpCurr.Columns.Add("Kategorie")
                TempTableCarryOverExpCurr.Columns.Add("Datum")
                TempTableCarryOverExpCurr.Columns.Add("Bemerkungen")
                TempTableCarryOverExpCurr.Columns.Add("Betrag")
                TempTableCarryOverExpCurr.Columns.Add("Wӓhrung")
            Case Is = "English"
                TempTableCarryOverExpCurr.Columns.Add("Carry-over")
                TempTableCarryOverExpCurr.Columns.Add("Category")
                TempTableCarryOverExpCurr.Columns.Add("Date")
                TempTableCarryOverExpCurr.Columns.Add("Remarks")
                TempTableCarryOverExpCurr.Columns.Add("Amount")
                TempTableCarryOverExpCurr.Columns.Add("Currency")
            Case Else
                TempTableCarryOverExpCurr.Columns.Add("Übernehmen")
                TempTableCarryOverExpCurr.Columns.Add("Kategorie")
                TempTableCarryOverExpCurr.Columns.Add("Datum")
                TempTableCarryOverExpCurr.Columns.Add("Bemerkungen")
                TempTableCarryOverExpCurr.Columns.Add("Betrag")
                TempTableCarryOverExpCurr.Columns.Add("Wӓhrung")
        End Select
        'set up data types of columns
        TempTableCarryOverExpCurr.Columns(0).DataType = GetType(Boolean)
        TempTableCarryOverExpCurr.Columns(2).DataType = GetType(Date)
        TempTableCarryOverExpCurr.Columns(4).DataType = GetType(Single)
        'write entries of table carryoverexp into temp table to update datagridview carryover
        If Not IsNothing(TableCarryOverExpensesCurrent) Then
            If TableCarryOverExpensesCurrent.Rows.Count > 0 Then
                For i = 0 To TableCarryOverExpensesCurrent.Rows.Count - 1 Step 1
                    TempRow = TempTableCarryOverExpCurr.NewRow()
                    ' Every entry starts selected, so pressing OK without changes carries over all
                    ' of them.
                    TempRow.Item(0) = True 'all options set to true per default
                    ' Source field order is 0 category, 1 date, 2 remarks, 3 amount, 4 currency.
                    ' This is one position lower than in the temp table, because the checkbox
                    ' column is added in front.
                    TempRow.Item(1) = CStr(TableCarryOverExpensesCurrent.Rows(i).Item(0)) 'category
                    TempRow.Item(2) = CDate(TableCarryOverExpensesCurrent.Rows(i).Item(1)) 'date
                    TempRow.Item(3) = CStr(TableCarryOverExpensesCurrent.Rows(i).Item(2)) 'remarks
                    TempRow.Item(4) = CSng(TableCarryOverExpensesCurrent.Rows(i).Item(3)) 'amount
                    TempRow.Item(5) = CStr(TableCarryOverExpensesCurrent.Rows(i).Item(4)) 'currency
                    TempTableCarryOverExpCurr.Rows.Add(TempRow)
                Next
            End If
        End If
        'link temp table to datagridview
        dgvCarryOver.DataSource = TempTableCarryOverExpCurr
        'set stuff of datagridview
        dgvCarryOver.Columns(0).Width = 35
        dgvCarryOver.Columns(1).Width = 60
        dgvCarryOver.Columns(4).Width = 80
        dgvCarryOver.Columns(5).Width = 60
        dgvCarryOver.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Amounts show with two decimals and right-aligned, for example 12.5 as 12.50. This
        ' changes only the display, not the stored Single.
        dgvCarryOver.Columns(4).DefaultCellStyle.Format = "0.00"
        ' Only the checkbox can be edited. The other cells are read-only, so the values that
        ' btnOK_Click copies and compares are the ones loaded from TableCarryOverExpensesCurrent.
        dgvCarryOver.Columns(0).ReadOnly = False
        dgvCarryOver.Columns(1).ReadOnly = True
        dgvCarryOver.Columns(2).ReadOnly = True
        dgvCarryOver.Columns(3).ReadOnly = True
        dgvCarryOver.Columns(4).ReadOnly = True
        dgvCarryOver.Columns(5).ReadOnly = True
    End Sub
#End Region
End Class
