''' <summary>
''' Edits one driver-log entry in a dialog: the caller fills the properties, shows the form, then
''' reads SaveChanges and the properties back. Load copies the properties into the controls and
''' clears SaveChanges, and only btnOK_Click writes the controls back and sets SaveChanges to True,
''' after its mileage checks pass, so Cancel or closing the window leaves the properties as given.
''' Every text box filters its text on each change, and the four free-text fields offer stored
''' suggestions while typing until Backspace is pressed in that field. The date and time pickers
''' push each other so that start never ends up later than end.
''' </summary>
Public Class frmDriverLogChangeItem
    Private _StartDate As Date
    Private _EndDate As Date
    Private _StartLocation As String
    Private _StartKm As Integer
    Private _Destination As String
    Private _EndKm As Integer
    Private _Type As Integer
    Private _Purpose As String
    Private _PeopleVisited As String

    ''' <summary>
    ''' False after Load and True only after a successful OK, so the caller must check it before
    ''' trusting the properties.
    ''' </summary>
    Private _SaveChanges As Boolean

    ''' <summary>
    ''' Each flag is set by the first Backspace in its field and never cleared, so suggestions for
    ''' that field stay off for the rest of this form instance.
    ''' </summary>
    Private NotShowRemarksStartLocation As Boolean = False
    Private NotShowRemarksDestination As Boolean = False
    Private NotShowRemarksPurpose As Boolean = False
    Private NotShowRemarksPeopleVisited As Boolean = False

    ''' <summary>
    ''' StartDate and EndDate carry date and time together; Load feeds each into both a date picker
    ''' and a time picker, and OK rebuilds them from the date of one and the time of the other.
    ''' </summary>
    Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal start As Date)
            _StartDate = start
        End Set
    End Property

    Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set(ByVal start As Date)
            _EndDate = start
        End Set
    End Property

    Property StartLocation() As String
        Get
            Return _StartLocation
        End Get
        Set(ByVal start As String)
            _StartLocation = start
        End Set
    End Property

    Property StartKm() As Integer
        Get
            Return _StartKm
        End Get
        Set(ByVal start As Integer)
            _StartKm = start
        End Set
    End Property

    Property Destination() As String
        Get
            Return _Destination
        End Get
        Set(ByVal start As String)
            _Destination = start
        End Set
    End Property

    Property EndKm() As Integer
        Get
            Return _EndKm
        End Get
        Set(ByVal start As Integer)
            _EndKm = start
        End Set
    End Property

    ''' <summary>
    ''' Used as the index into cmbDLType, whose items Set_Language_frmDriverLogChangeItem always
    ''' adds in the order business, private, so the stored value means the same category in either
    ''' language.
    ''' </summary>
    Property Type() As Integer
        Get
            Return _Type
        End Get
        Set(ByVal start As Integer)
            _Type = start
        End Set
    End Property

    Property Purpose() As String
        Get
            Return _Purpose
        End Get
        Set(ByVal start As String)
            _Purpose = start
        End Set
    End Property

    Property PeopleVisited() As String
        Get
            Return _PeopleVisited
        End Get
        Set(ByVal start As String)
            _PeopleVisited = start
        End Set
    End Property

    Property SaveChanges() As Boolean
        Get
            Return _SaveChanges
        End Get
        Set(ByVal start As Boolean)
            _SaveChanges = start
        End Set
    End Property

    Private Sub frmDriverLogChangeItem_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Must run before cmbDLType.SelectedIndex is set, because it clears and refills the
        ' combo's items.
        Set_Language_frmDriverLogChangeItem()

        ' Setting the start date raises dtpDLStart_ValueChanged, which copies start into dtpDLEnd;
        ' the end date is therefore assigned afterwards, or the entry's own end date would be
        ' overwritten.
        dtpDLStart.Value = StartDate
        dtpDLEnd.Value = EndDate
        dtpDLTimeStart.Format = DateTimePickerFormat.Custom
        dtpDLTimeEnd.Format = DateTimePickerFormat.Custom
        ' A value of 0 gives a 24-hour clock; any other value gives 12-hour time with AM/PM.
        If MainOptions.DriverLogTimeFormat = 0 Then
            dtpDLTimeStart.CustomFormat = "HH:mm"
            dtpDLTimeEnd.CustomFormat = "HH:mm"
        Else
            dtpDLTimeStart.CustomFormat = "hh:mm tt"
            dtpDLTimeEnd.CustomFormat = "hh:mm tt"
        End If
        ' The time pickers receive the full date and time, but OK reads only their TimeOfDay back.
        dtpDLTimeStart.Value = StartDate
        dtpDLTimeEnd.Value = EndDate
        txtMileageStart.Text = StartKm
        txtMileageEnd.Text = EndKm
        txtDLFrom.Text = StartLocation
        txtDLTo.Text = Destination
        txtPurpose.Text = Purpose
        txtPeopleVis.Text = PeopleVisited
        ' ComboBox throws ArgumentOutOfRangeException for an index other than -1, 0 or 1 here,
        ' since only two items exist.
        cmbDLType.SelectedIndex = Type
        ' Reset so a form reused after an earlier OK does not report stale changes.
        SaveChanges = False
    End Sub

    Private Sub txtMileageStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtMileageStart.Click
        ' Selects only the last DriverLogSelectedDigits characters so typing replaces just the
        ' trailing digits; with text "123456" and a setting of 3, SelectionStart is 3 and "456" is
        ' selected. Shorter text is selected whole.
        If Len(txtMileageStart.Text) >= MainOptions.DriverLogSelectedDigits Then
            txtMileageStart.SelectionStart = Len(txtMileageStart.Text) - MainOptions.DriverLogSelectedDigits
            txtMileageStart.SelectionLength = MainOptions.DriverLogSelectedDigits
        Else
            txtMileageStart.SelectAll()
        End If
    End Sub

    Private Sub txtMileageStart_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMileageStart.KeyPress
        ' Enter moves through the fields: start mileage, from, end mileage, to, purpose, people
        ' visited, then OK.
        If e.KeyChar = Chr(13) Then txtDLFrom.Focus()
    End Sub

    Private Sub txtMileageStart_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMileageStart.TextChanged
        Dim Wert As String
        Dim Pos As Integer

        ' The text and caret position go to Kontr_TextBox_Integer, and whatever Wert and Pos hold
        ' afterwards is written back; the caret is restored because assigning Text moves it to the
        ' start.
        Pos = txtMileageStart.SelectionStart
        Wert = txtMileageStart.Text
        Kontr_TextBox_Integer(Wert, Pos)
        txtMileageStart.Text = Wert
        txtMileageStart.SelectionStart = Pos
    End Sub

    Private Sub txtMileageEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtMileageEnd.Click
        If Len(txtMileageEnd.Text) >= MainOptions.DriverLogSelectedDigits Then
            txtMileageEnd.SelectionStart = Len(txtMileageEnd.Text) - MainOptions.DriverLogSelectedDigits
            txtMileageEnd.SelectionLength = MainOptions.DriverLogSelectedDigits
        Else
            txtMileageEnd.SelectAll()
        End If
    End Sub

    Private Sub txtMileageEnd_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMileageEnd.KeyPress
        If e.KeyChar = Chr(13) Then txtDLTo.Focus()
    End Sub

    Private Sub txtMileageEnd_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMileageEnd.TextChanged
        Dim Wert As String
        Dim Pos As Integer

        Pos = txtMileageEnd.SelectionStart
        Wert = txtMileageEnd.Text
        Kontr_TextBox_Integer(Wert, Pos)
        txtMileageEnd.Text = Wert
        txtMileageEnd.SelectionStart = Pos
    End Sub

    Private Sub txtDLFrom_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDLFrom.KeyPress
        If e.KeyChar = Chr(13) Then ' Return
            txtMileageEnd.Focus()
            ' Calls the click handler so the trailing digits of the end mileage are preselected,
            ' exactly as if the box had been clicked.
            txtMileageEnd_Click(sender, e)
        ElseIf e.KeyChar = Chr(8) Then
            NotShowRemarksStartLocation = True
        End If
    End Sub

    Private Sub txtDLFrom_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDLFrom.KeyUp
        ' The key is the driver-log table name plus a field suffix, the same key btnOK_Click
        ' passes to Bemerkung_Speichern for this field.
        If txtDLFrom.Text <> "" And MainOptions.SaveNotes Then
            If Not NotShowRemarksStartLocation Then Bemerkung_Vorschlagen(txtDLFrom, TableDriverLog.TableName & "_StartLocation")
        End If
    End Sub

    Private Sub txtDLFrom_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDLFrom.TextChanged
        Dim Pos As Integer
        Dim Wert As String
        ' The same three characters, semicolon and angle brackets, are barred in all four
        ' free-text fields through Kontr_TextBox_PreventChar.
        Dim AusgeschlosseneZeichen(2) As String
        AusgeschlosseneZeichen(0) = ";"
        AusgeschlosseneZeichen(1) = "<"
        AusgeschlosseneZeichen(2) = ">"

        Pos = txtDLFrom.SelectionStart
        Wert = txtDLFrom.Text
        Kontr_TextBox_PreventChar(Wert, Pos, AusgeschlosseneZeichen)
        txtDLFrom.Text = Wert
        txtDLFrom.SelectionStart = Pos
    End Sub

    Private Sub txtDLTo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDLTo.KeyPress
        If e.KeyChar = Chr(13) Then ' Return
            txtPurpose.Focus()
        ElseIf e.KeyChar = Chr(8) Then
            NotShowRemarksDestination = True
        End If
    End Sub

    Private Sub txtDLTo_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDLTo.KeyUp
        If txtDLTo.Text <> "" And MainOptions.SaveNotes Then
            If Not NotShowRemarksDestination Then Bemerkung_Vorschlagen(txtDLTo, TableDriverLog.TableName & "_Destination")
        End If
    End Sub

    Private Sub txtDLTo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDLTo.TextChanged
        Dim Pos As Integer
        Dim Wert As String
        Dim AusgeschlosseneZeichen(2) As String
        AusgeschlosseneZeichen(0) = ";"
        AusgeschlosseneZeichen(1) = "<"
        AusgeschlosseneZeichen(2) = ">"

        Pos = txtDLTo.SelectionStart
        Wert = txtDLTo.Text
        Kontr_TextBox_PreventChar(Wert, Pos, AusgeschlosseneZeichen)
        txtDLTo.Text = Wert
        txtDLTo.SelectionStart = Pos
    End Sub

    Private Sub txtPurpose_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPurpose.KeyPress
        If e.KeyChar = Chr(13) Then ' Return
            txtPeopleVis.Focus()
        ElseIf e.KeyChar = Chr(8) Then
            NotShowRemarksPurpose = True
        End If
    End Sub

    Private Sub txtPurpose_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPurpose.KeyUp
        If txtPurpose.Text <> "" And MainOptions.SaveNotes Then
            If Not NotShowRemarksPurpose Then Bemerkung_Vorschlagen(txtPurpose, TableDriverLog.TableName & "_Purpose")
        End If
    End Sub

    Private Sub txtPurpose_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPurpose.TextChanged
        Dim Pos As Integer
        Dim Wert As String
        Dim AusgeschlosseneZeichen(2) As String
        AusgeschlosseneZeichen(0) = ";"
        AusgeschlosseneZeichen(1) = "<"
        AusgeschlosseneZeichen(2) = ">"

        Pos = txtPurpose.SelectionStart
        Wert = txtPurpose.Text
        Kontr_TextBox_PreventChar(Wert, Pos, AusgeschlosseneZeichen)
        txtPurpose.Text = Wert
        txtPurpose.SelectionStart = Pos
    End Sub

    Private Sub txtPeopleVis_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPeopleVis.KeyPress
        If e.KeyChar = Chr(13) Then ' Return
            ' Enter in the last field submits the form, running the same checks as the OK button.
            btnOK_Click(sender, e)
        ElseIf e.KeyChar = Chr(8) Then
            NotShowRemarksPeopleVisited = True
        End If
    End Sub

    Private Sub txtPeopleVis_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPeopleVis.KeyUp
        If txtPeopleVis.Text <> "" And MainOptions.SaveNotes Then
            If Not NotShowRemarksPeopleVisited Then Bemerkung_Vorschlagen(txtPeopleVis, TableDriverLog.TableName & "_PeopleVisited")
        End If
    End Sub

    Private Sub txtPeopleVis_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPeopleVis.TextChanged
        Dim Pos As Integer
        Dim Wert As String
        Dim AusgeschlosseneZeichen(2) As String
        AusgeschlosseneZeichen(0) = ";"
        AusgeschlosseneZeichen(1) = "<"
        AusgeschlosseneZeichen(2) = ">"

        Pos = txtPeopleVis.SelectionStart
        Wert = txtPeopleVis.Text
        Kontr_TextBox_PreventChar(Wert, Pos, AusgeschlosseneZeichen)
        txtPeopleVis.Text = Wert
        txtPeopleVis.SelectionStart = Pos
    End Sub

    Private Sub dtpDLStart_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpDLStart.ValueChanged
        ' Any change to the start date overwrites the end date with it, so the end date must be
        ' chosen after the start date.
        dtpDLEnd.Value = dtpDLStart.Value
    End Sub

    Private Sub dtpDLTimeStart_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpDLTimeStart.ValueChanged
        ' Only adjusts on a single-day trip. It compares the pickers' full values, which still
        ' carry the dates they were loaded with, not just their times; when start passes end, end
        ' is raised to match, e.g. start moved to 14:00 with end at 13:30 sets end to 14:00.
        If dtpDLStart.Value.Date = dtpDLEnd.Value.Date Then
            If dtpDLTimeStart.Value > dtpDLTimeEnd.Value Then dtpDLTimeEnd.Value = dtpDLTimeStart.Value
        End If
    End Sub

    Private Sub dtpDLEnd_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpDLEnd.ValueChanged
        ' Pulling start back re-raises dtpDLStart_ValueChanged, which copies the same value into
        ' end, so the pair settles on one date.
        If dtpDLEnd.Value < dtpDLStart.Value Then dtpDLStart.Value = dtpDLEnd.Value
    End Sub

    Private Sub dtpDLTimeEnd_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpDLTimeEnd.ValueChanged
        If dtpDLStart.Value.Date = dtpDLEnd.Value.Date Then
            ' Mirror of the start-time rule: on a single-day trip, lowering end below start lowers
            ' start to match.
            If dtpDLTimeEnd.Value < dtpDLTimeStart.Value Then dtpDLTimeStart.Value = dtpDLTimeEnd.Value
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Closes without touching the properties; SaveChanges stays False from Load.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim Language As String
        ' Both mileages must be filled in; with start 1250 and end 1200 the user is warned, the
        ' end box is focused with its trailing digits selected, and nothing is saved.
        If (txtMileageStart.Text <> "") And (txtMileageEnd.Text <> "") Then
            If CInt(txtMileageEnd.Text) < CInt(txtMileageStart.Text) Then
                Language = MainOptions.Language

                ' Only "English" selects English text; every other language setting falls back to
                ' German.
                If Language = "Deutsch" Then
                    MsgBox("Der eingegebene Tachometerstand am Ende der Fahrt ist kleiner als am Anfang. Bitte korrigieren!", MsgBoxStyle.OkOnly, MsgTitle)
                ElseIf Language = "English" Then
                    MsgBox("The entered mileage at the end of the drive is lower than at the beginning. Please correct!", MsgBoxStyle.OkOnly, MsgTitle)
                Else
                    MsgBox("Der eingegebene Tachometerstand am Ende der Fahrt ist kleiner als am Anfang. Bitte korrigieren!", MsgBoxStyle.OkOnly, MsgTitle)
                End If

                txtMileageEnd.Focus()
                txtMileageEnd_Click(sender, e)
                Exit Sub
            End If
        Else
            Language = MainOptions.Language

            If Language = "Deutsch" Then
                MsgBox("Bitte geben Sie die korrekten Tachometerstӓnde für Start und Ende der Fahrt ein!", MsgBoxStyle.OkOnly, MsgTitle)
            ElseIf Language = "English" Then
                MsgBox("Please enter the correct mileages for start and end of the drive!", MsgBoxStyle.OkOnly, MsgTitle)
            Else
                MsgBox("Bitte geben Sie die korrekten Tachometerstӓnde für Start und Ende der Fahrt ein!", MsgBoxStyle.OkOnly, MsgTitle)
            End If

            ' Focus goes to the first empty box: start if it is empty, otherwise end.
            If txtMileageStart.Text = "" Then
                txtMileageStart.Focus()
            Else
                txtMileageEnd.Focus()
            End If
            Exit Sub
        End If

        ' Notes are stored only for non-empty fields and only when SaveNotes is on, under the same
        ' keys the KeyUp suggestions use.
        If MainOptions.SaveNotes Then
            If txtDLFrom.Text <> "" Then Bemerkung_Speichern(txtDLFrom.Text, TableDriverLog.TableName & "_StartLocation")
            If txtDLTo.Text <> "" Then Bemerkung_Speichern(txtDLTo.Text, TableDriverLog.TableName & "_Destination")
            If txtPurpose.Text <> "" Then Bemerkung_Speichern(txtPurpose.Text, TableDriverLog.TableName & "_Purpose")
            If txtPeopleVis.Text <> "" Then Bemerkung_Speichern(txtPeopleVis.Text, TableDriverLog.TableName & "_PeopleVisited")
        End If

        ' Joins the day from the date picker with the time of day from the time picker, e.g. date
        ' picker on the 5th plus time picker at 08:15 gives the 5th at 08:15.
        Me.StartDate = dtpDLStart.Value.Date + dtpDLTimeStart.Value.TimeOfDay
        Me.EndDate = dtpDLEnd.Value.Date + dtpDLTimeEnd.Value.TimeOfDay
        ' The texts are converted to Integer on assignment; the checks above have already ensured
        ' neither is empty.
        Me.StartKm = txtMileageStart.Text
        Me.EndKm = txtMileageEnd.Text
        Me.StartLocation = txtDLFrom.Text
        Me.Destination = txtDLTo.Text
        Me.Purpose = txtPurpose.Text
        Me.PeopleVisited = txtPeopleVis.Text
        Me.Type = cmbDLType.SelectedIndex
        ' Set last, just before closing, so the caller sees True only when every property has been
        ' written.
        Me.SaveChanges = True
        Me.Close()
    End Sub

    Private Sub Set_Language_frmDriverLogChangeItem()
        ' Both mileage labels show the unit name for the configured mileage unit.
        lblDLMileageStart.Text = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
        lblDLMileageEnd.Text = lblDLMileageStart.Text
        Dim Language As String
        Language = MainOptions.Language

        ' Each branch clears and refills the combo with two items in the same order, keeping Type
        ' indices valid whatever the language.
        If Language = "Deutsch" Then
            Me.Text = "Eintrag bearbeiten..."
            Me.btnCancel.Text = "Abbrechen"

            cmbDLType.Items.Clear()
            cmbDLType.Items.Add("geschӓftlich")
            cmbDLType.Items.Add("privat")
        ElseIf Language = "English" Then
            Me.Text = "Change item..."
            Me.btnCancel.Text = "Cancel"

            cmbDLType.Items.Clear()
            cmbDLType.Items.Add("business")
            cmbDLType.Items.Add("private")
        Else
            Me.Text = "Eintrag bearbeiten..."
            Me.btnCancel.Text = "Abbrechen"

            cmbDLType.Items.Clear()
            cmbDLType.Items.Add("geschӓftlich")
            cmbDLType.Items.Add("privat")
        End If
    End Sub
End Class
