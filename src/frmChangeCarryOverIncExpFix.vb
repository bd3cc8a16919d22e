''' <summary>
''' Dialog for changing a recurring amount and its repeat interval. The caller sets the Item
''' properties before showing the form; Load copies them into the controls, and OK writes the edited
''' values back into ItemAmount, ItemDate and ItemInterval before closing, so the caller reads the
''' result from the same properties afterwards. Intervals are stored as "&lt;count&gt;_&lt;unit&gt;"
''' codes with unit d, w, m or y. The five preset entries of cmbInterval map to fixed codes, and the
''' sixth ("user defined") builds a code from nudInterval and cmbIntervSteps. Cancel closes without
''' writing anything back.
''' </summary>
Public Class frmChangeCarryOverIncExpFix

    ''' <summary>
    ''' Backing fields shared between the caller and the form; they hold the input values until OK
    ''' overwrites amount, date and interval.
    ''' </summary>
    Private _ItemName As String
    Private _ItemAmount As Single
    Private _ItemCurr As String
    Private _ItemDate As Date
    Private _ItemInterval As String
    Private _ItemAmountEnabled As Boolean

    Public Property ItemAmount() As Single
        Get
            Return _ItemAmount
        End Get
        Set(ByVal value As Single)
            _ItemAmount = value
        End Set
    End Property
    ''' <summary>
    ''' The incoming date is never displayed here; OK replaces it with today's date.
    ''' </summary>
    Public Property ItemDate() As Date
        Get
            Return _ItemDate
        End Get
        Set(ByVal value As Date)
            _ItemDate = value
        End Set
    End Property
    ''' <summary>
    ''' Code such as "1_m" or "10_d": count, underscore, unit letter. Load splits it and OK rebuilds
    ''' it in this form.
    ''' </summary>
    Public Property ItemInterval() As String
        Get
            Return _ItemInterval
        End Get
        Set(ByVal value As String)
            _ItemInterval = value
        End Set
    End Property
    Public Property ItemName() As String
        Get
            Return _ItemName
        End Get
        Set(ByVal value As String)
            _ItemName = value
        End Set
    End Property
    Public Property ItemCurr() As String
        Get
            Return _ItemCurr
        End Get
        Set(ByVal value As String)
            _ItemCurr = value
        End Set
    End Property
    ''' <summary>
    ''' Decides whether txtAmount can be edited, so the caller can show the amount read-only.
    ''' </summary>
    Public Property ItemAmountEnabled() As Boolean
        Get
            Return _ItemAmountEnabled
        End Get
        Set(ByVal value As Boolean)
            _ItemAmountEnabled = value
        End Set
    End Property

    Private Sub frmChangeCarryOverIncExpFix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer = 0
        Dim IntParts() As String = Nothing

        ' Must run first: it fills both combo boxes, which the index lookups below rely on, and
        ' resets Me.Text, which the next line then extends.
        Call Set_Language_frmChangeCarryOverIncExpFix()

        ' Appends the item name to the translated title, e.g. "Change..." becomes "Change...Rent".
        Me.Text = Me.Text & ItemName

        ' Shows two decimals, e.g. 12.5 becomes "12.50". Setting Text also raises TextChanged, so
        ' the number check runs on this value too.
        Me.txtAmount.Text = Format(ItemAmount, "0.00")
        Me.txtAmount.Enabled = ItemAmountEnabled

        Me.lblCurr.Text = ItemCurr
        ' Defaults the unit to the first entry (days) so a custom interval always has a unit, even
        ' when the stored interval is a preset.
        Me.cmbIntervSteps.SelectedIndex = 0

        ' Clears the selection so the -1 check below can tell whether any preset label matched the
        ' translated stored interval.
        Me.cmbInterval.SelectedIndex = -1
        For i = 0 To (Me.cmbInterval.Items.Count - 1)
            If Me.cmbInterval.Items(i) = TranslateIntervalCarryOver(ItemInterval) Then
                Me.cmbInterval.SelectedIndex = i
                Exit For
            End If
        Next

        If Me.cmbInterval.SelectedIndex = -1 Then

            ' No preset matched, so the code is treated as custom, e.g. "3_w" splits into count 3
            ' and unit "w", which selects entry 1 (weeks).
            IntParts = Split(ItemInterval, "_", -1, CompareMethod.Binary)
            nudInterval.Value = IntParts(0)

            Select Case IntParts(1)
                Case "d"
                    cmbIntervSteps.SelectedIndex = 0
                Case "w"
                    cmbIntervSteps.SelectedIndex = 1
                Case "m"
                    cmbIntervSteps.SelectedIndex = 2
                Case "y"
                    cmbIntervSteps.SelectedIndex = 3
            End Select

            ' Entry 5 is the custom choice. Setting it raises SelectedIndexChanged, which shows
            ' and positions the count and unit controls.
            cmbInterval.SelectedIndex = 5

        End If

    End Sub

    Private Sub txtAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        ' Enter (character 13) in the amount box acts like clicking OK.
        If e.KeyChar = ChrW(13) Then
            Call btnOK_Click(sender, e)
        End If
    End Sub
    Private Sub txtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged

        Dim SelPos As Integer
        Dim Text As String

        ' The caret position is saved so it can be restored after the text is rewritten.
        SelPos = txtAmount.SelectionStart
        Text = txtAmount.Text

        ' Whatever Kontr_TextBox_Zahl leaves in Text and SelPos is written back to the box below.
        Call Kontr_TextBox_Zahl(Text, SelPos)

        txtAmount.Text = Text
        txtAmount.SelectionStart = SelPos

    End Sub
    Private Sub cmbInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInterval.SelectedIndexChanged

        ' Custom interval: shows the extra controls and stacks the layout downward. If
        ' cmbInterval.Bottom is 50, the count box goes to 56 (the label to 59 so its text lines
        ' up), and with a 20-pixel count box the buttons move to 91. With 23-pixel buttons, the
        ' form height becomes 26 + 91 + 23 + 5 = 145.
        If Me.cmbInterval.SelectedIndex = 5 Then
            Me.nudInterval.Visible = True
            Me.cmbIntervSteps.Visible = True
            Me.lblEvery.Visible = True
            Me.nudInterval.Top = Me.cmbInterval.Bottom + 6
            Me.cmbIntervSteps.Top = Me.cmbInterval.Bottom + 6
            Me.lblEvery.Top = Me.cmbInterval.Bottom + 9
            Me.btnCancel.Top = Me.nudInterval.Top + Me.nudInterval.Height + 15
            Me.btnOK.Top = Me.btnCancel.Top
            Me.Height = 26 + Me.btnCancel.Top + Me.btnCancel.Height + 5
        Else
            Me.nudInterval.Visible = False
            Me.cmbIntervSteps.Visible = False
            Me.lblEvery.Visible = False
            Me.btnCancel.Top = Me.cmbInterval.Bottom + 15
            Me.btnOK.Top = Me.btnCancel.Top
            Me.Height = 26 + Me.btnCancel.Top + Me.btnCancel.Height + 5
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without touching the properties, so the caller still sees the values it passed
        ' in.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' An empty box shows the "enter an amount" message below; a zero amount shows the "greater
        ' than zero" message instead.
        If Me.txtAmount.Text <> "" Then
            If CSng(Me.txtAmount.Text) <> 0 Then
                Me.ItemAmount = CSng(Me.txtAmount.Text)
                ' Saving stamps the item with today's date, whatever date was passed in.
                Me.ItemDate = Date.Today

                ' These indices depend on the item order added in
                ' Set_Language_frmChangeCarryOverIncExpFix: 0 weekly, 1 bi-weekly, 2 monthly, 3
                ' quarterly (3_m), 4 annual, 5 custom.
                Select Case Me.cmbInterval.SelectedIndex
                    Case 0
                        Me.ItemInterval = "1_w"
                    Case 1
                        Me.ItemInterval = "2_w"
                    Case 2
                        Me.ItemInterval = "1_m"
                    Case 3
                        Me.ItemInterval = "3_m"
                    Case 4
                        Me.ItemInterval = "1_y"
                    Case 5
                        ' The unit index follows the same d, w, m, y order that Load uses, e.g.
                        ' count 10 with entry 1 gives "10_w".
                        Select Case Me.cmbIntervSteps.SelectedIndex
                            Case 0
                                Me.ItemInterval = CStr(Me.nudInterval.Value) & "_d"
                            Case 1
                                Me.ItemInterval = CStr(Me.nudInterval.Value) & "_w"
                            Case 2
                                Me.ItemInterval = CStr(Me.nudInterval.Value) & "_m"
                            Case 3
                                Me.ItemInterval = CStr(Me.nudInterval.Value) & "_y"
                        End Select
                End Select

                Me.Close()
            Else
                ' An unrecognised language falls back to the German text. The form stays open and
                ' focus returns to the amount box.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Bitte geben Sie einen Betrag grӧßer Null ein!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("Please enter an amount greater than zero!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "Espanol"
                        MsgBox("Favor introducir una cantidad mayor a cero!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Bitte geben Sie einen Betrag grӧßer Null ein!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select

                Me.txtAmount.Focus()
            End If
        Else
            ' Same language fallback as above; the dialog stays open until a valid amount is
            ' entered.
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte geben Sie einen Betrag ein!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("Please enter an amount!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "Espanol"
                    MsgBox("Favor introducir una cantidad!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Bitte geben Sie einen Betrag ein!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select

            Me.txtAmount.Focus()
        End If

    End Sub

    Private Sub Set_Language_frmChangeCarryOverIncExpFix()

        ' The lists are cleared first so that calling this again does not add duplicate items.
        Me.cmbInterval.Items.Clear()
        Me.cmbIntervSteps.Items.Clear()

        ' All three languages add items in the same order, because other methods use positions,
        ' not labels: six interval entries with custom last, and four units ordered days, weeks,
        ' months, years.
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Ӓndern..."
                Me.lblAmount.Text = "Betrag:"
                Me.lblInterval.Text = "Intervall:"
                Me.lblEvery.Text = "alle"
                Me.btnCancel.Text = "Abbrechen"
                Me.cmbInterval.Items.Add("wӧchentlich")
                Me.cmbInterval.Items.Add("zwei-wӧchentlich")
                Me.cmbInterval.Items.Add("monatlich")
                Me.cmbInterval.Items.Add("vierteljӓhrlich")
                Me.cmbInterval.Items.Add("jӓhrlich")
                Me.cmbInterval.Items.Add("benutzerdefiniert")
                Me.cmbIntervSteps.Items.Add("Tage")
                Me.cmbIntervSteps.Items.Add("Wochen")
                Me.cmbIntervSteps.Items.Add("Monate")
                Me.cmbIntervSteps.Items.Add("Jahre")
            Case "English"
                Me.Text = "Change..."
                Me.lblAmount.Text = "Amount:"
                Me.lblInterval.Text = "Interval:"
                Me.lblEvery.Text = "every"
                Me.btnCancel.Text = "Cancel"
                Me.cmbInterval.Items.Add("weekly")
                Me.cmbInterval.Items.Add("bi-weekly")
                Me.cmbInterval.Items.Add("monthly")
                Me.cmbInterval.Items.Add("quarterly")
                Me.cmbInterval.Items.Add("annual")
                Me.cmbInterval.Items.Add("user defined")
                Me.cmbIntervSteps.Items.Add("days")
                Me.cmbIntervSteps.Items.Add("weeks")
                Me.cmbIntervSteps.Items.Add("months")
                Me.cmbIntervSteps.Items.Add("years")
            Case "Espanol"
                Me.Text = "Cambio..."
                Me.lblAmount.Text = "Cantidad:"
                Me.lblInterval.Text = "Intervalo:"
                Me.lblEvery.Text = "cada"
                Me.btnCancel.Text = "Cancelar"
                Me.cmbInterval.Items.Add("Semanal")
                Me.cmbInterval.Items.Add("Cada dos semanas")
                Me.cmbInterval.Items.Add("Mensual")
                Me.cmbInterval.Items.Add("Trimestral")
                Me.cmbInterval.Items.Add("Anual")
                Me.cmbInterval.Items.Add("Definido por el usuario")
                Me.cmbIntervSteps.Items.Add("días")
                Me.cmbIntervSteps.Items.Add("semanas")
                Me.cmbIntervSteps.Items.Add("meses")
                Me.cmbIntervSteps.Items.Add("años")
            ' Any other language setting gets the German labels, matching the fallback used in the
            ' OK messages.
            Case Else
                Me.Text = "Ӓndern..."
                Me.lblAmount.Text = "Betrag:"
                Me.lblInterval.Text = "Intervall:"
                Me.lblEvery.Text = "alle"
                Me.btnCancel.Text = "Abbrechen"
                Me.cmbInterval.Items.Add("wӧchentlich")
                Me.cmbInterval.Items.Add("zwei-wӧchentlich")
                Me.cmbInterval.Items.Add("monatlich")
                Me.cmbInterval.Items.Add("vierteljӓhrlich")
                Me.cmbInterval.Items.Add("jӓhrlich")
                Me.cmbInterval.Items.Add("benutzerdefiniert")
                Me.cmbIntervSteps.Items.Add("Tage")
                Me.cmbIntervSteps.Items.Add("Wochen")
                Me.cmbIntervSteps.Items.Add("Monate")
                Me.cmbIntervSteps.Items.Add("Jahre")
        End Select

    End Sub

End Class
