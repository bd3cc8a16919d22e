''' <summary>
''' Dialog for editing one item: the caller fills the properties, the Load handler copies them into
''' the controls, and btnOK_Click writes the edited control values back into the same properties
''' before closing, so the caller reads the result from them afterwards. The properties therefore
''' need to be set before the form loads, because Load and Set_Language_frmMainItemChange read them,
''' including the two unit strings used in label captions. The category text decides the layout:
''' "Tanken" or "Fuel" shows mileage, quantity and the full checkbox, and any other category shows
''' the notes box in the same spot instead. Each text box filters its own input in its TextChanged
''' handler, and Enter moves focus along mileage, txtLAmount and amount, where it triggers OK.
''' Cancel closes without touching the properties.
''' </summary>
Public Class frmMainItemChange

#Region "Attributes"
    Private _ItemCategory As String
    Private _ItemDate As Date
    ''' <summary>
    ''' Whole number edited in txtMileage; it is only kept for the fuel category and is forced to 0
    ''' otherwise.
    ''' </summary>
    Private _ItemMileage As Integer
    ''' <summary>
    ''' Only used to build the mileage label caption in brackets; the form never changes it.
    ''' </summary>
    Private _ItemMileageUnit As String
    ''' <summary>
    ''' Edited in txtLAmount and, like mileage, only kept for the fuel category.
    ''' </summary>
    Private _ItemLAmount As Single
    ''' <summary>
    ''' Only shown in brackets in the lblLAmount caption; never edited here.
    ''' </summary>
    Private _ItemLAmountUnit As String
    Private _ItemFull As Boolean
    ''' <summary>
    ''' Only kept for non-fuel categories; OK clears it to an empty string when the fuel category is
    ''' saved.
    ''' </summary>
    Private _ItemNotes As String
    ''' <summary>
    ''' Must end up greater than zero; OK refuses to close otherwise.
    ''' </summary>
    Private _ItemAmount As Single
    ''' <summary>
    ''' Display-only: copied into lblCurr and never written back.
    ''' </summary>
    Private _ItemCurrency As String
#End Region

#Region "Properties"
    Public Property ItemCategory() As String
        Get
            Return _ItemCategory
        End Get
        Set(ByVal Value As String)
            _ItemCategory = Value
        End Set
    End Property
    Public Property ItemDate() As Date
        Get
            Return _ItemDate
        End Get
        Set(ByVal Value As Date)
            _ItemDate = Value
        End Set
    End Property
    Public Property ItemMileage() As Integer
        Get
            Return _ItemMileage
        End Get
        Set(ByVal Value As Integer)
            _ItemMileage = Value
        End Set
    End Property
    Public Property ItemMileageUnit() As String
        Get
            Return _ItemMileageUnit
        End Get
        Set(ByVal Value As String)
            _ItemMileageUnit = Value
        End Set
    End Property
    Public Property ItemLAmount() As Single
        Get
            Return _ItemLAmount
        End Get
        Set(ByVal Value As Single)
            _ItemLAmount = Value
        End Set
    End Property
    Public Property ItemLAmountUnit() As String
        Get
            Return _ItemLAmountUnit
        End Get
        Set(ByVal Value As String)
            _ItemLAmountUnit = Value
        End Set
    End Property
    Public Property ItemFull() As Boolean
        Get
            Return _ItemFull
        End Get
        Set(ByVal Value As Boolean)
            _ItemFull = Value
        End Set
    End Property
    Public Property ItemNotes() As String
        Get
            Return _ItemNotes
        End Get
        Set(ByVal Value As String)
            _ItemNotes = Value
        End Set
    End Property
    Public Property ItemAmount() As Single
        Get
            Return _ItemAmount
        End Get
        Set(ByVal Value As Single)
            _ItemAmount = Value
        End Set
    End Property
    Public Property ItemCurrency() As String
        Get
            Return _ItemCurrency
        End Get
        Set(ByVal Value As String)
            _ItemCurrency = Value
        End Set
    End Property

#End Region

#Region "Methods"

    Private Sub frmMainItemChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Initialisierungen
        Dim intIndex As Integer = 0

        ' Sprache und Eintragswerte übernehmen
        Call Set_Language_frmMainItemChange()

        ' Notes controls are moved onto the mileage controls' position so the two control sets
        ' share one place, and only one set is made visible at a time.
        lblNotes.Left = lblMileage.Left
        lblNotes.Top = lblMileage.Top
        txtNotes.Left = txtMileage.Left
        txtNotes.Top = txtMileage.Top
        cmbCategory.Items.Clear()
        ' Categories may be Nothing, in which case the list stays empty; otherwise every element
        ' from 0 to UBound is added by name.
        If IsNothing(Categories) = False Then
            For intIndex = 0 To UBound(Categories)
                cmbCategory.Items.Add(Categories(intIndex).Name)
            Next
        End If
        ' Setting Text shows the stored category even when it is not among the list entries.
        cmbCategory.Text = ItemCategory
        ' Called directly so the visibility of the fuel and notes controls matches the loaded
        ' category, whether or not setting Text raised the event.
        Call cmbCategory_SelectedIndexChanged(sender, e)
        dtpDate.Value = ItemDate
        ' Relies on implicit number-to-string conversion; the TextChanged filters run on these
        ' assignments as well.
        txtMileage.Text = ItemMileage
        txtLAmount.Text = ItemLAmount
        chkFull.Checked = ItemFull
        txtNotes.Text = ItemNotes
        ' Always two decimals, for example 12.5 becomes "12.50".
        txtAmount.Text = Format(ItemAmount, "0.00")
        lblCurr.Text = ItemCurrency
    End Sub

    Private Sub cmbCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCategory.SelectedIndexChanged

        ' Both the German and the English category name count as fuel, so the check works in
        ' either UI language.
        If cmbCategory.Text = "Tanken" Or cmbCategory.Text = "Fuel" Then
            lblNotes.Visible = False
            txtNotes.Visible = False
            lblMileage.Visible = True
            txtMileage.Visible = True
            lblLAmount.Visible = True
            txtLAmount.Visible = True
            chkFull.Visible = True
        Else
            lblNotes.Visible = True
            txtNotes.Visible = True
            lblMileage.Visible = False
            txtMileage.Visible = False
            lblLAmount.Visible = False
            txtLAmount.Visible = False
            chkFull.Visible = False
        End If
    End Sub

    Private Sub txtMileage_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMileage.KeyPress
        ' Chr(13) is the Enter key.
        If e.KeyChar = Chr(13) Then
            ' Cursor springt zum txtLAmount
            txtLAmount.Focus()
        End If
    End Sub

    Private Sub txtMileage_TextChanged(sender As Object, e As EventArgs) Handles txtMileage.TextChanged

        'Nur Integer eingeben
        Dim CursPos As Integer = txtMileage.SelectionStart
        Dim text As String = txtMileage.Text
        ' The text and cursor position are passed in and the values afterwards are written back to
        ' the box.
        Call Kontr_TextBox_Integer(text, CursPos)
        txtMileage.Text = text
        txtMileage.SelectionStart = CursPos
    End Sub

    Private Sub txtLAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAmount.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Cursor springt zum txtAmount
            txtAmount.Focus()
        End If
    End Sub

    Private Sub txtLAmount_TextChanged(sender As Object, e As EventArgs) Handles txtLAmount.TextChanged

        'Nur Zahl eingeben
        Dim CursPos As Integer = txtLAmount.SelectionStart
        Dim text As String = txtLAmount.Text
        Call Kontr_TextBox_Zahl(text, CursPos)
        txtLAmount.Text = text
        txtLAmount.SelectionStart = CursPos
    End Sub

    Private Sub txtAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        ' Enter in the last field submits the dialog through the same validation as the OK button.
        If e.KeyChar = Chr(13) Then
            ' Bearbeiten-OK auslösen
            Call btnOK_Click(sender, e)
        End If
    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged

        'Nur Zahl eingeben
        Dim CursPos As Integer = txtAmount.SelectionStart
        Dim text As String = txtAmount.Text
        Call Kontr_TextBox_Zahl(text, CursPos)
        txtAmount.Text = text
        txtAmount.SelectionStart = CursPos
    End Sub

    Private Sub txtNotes_TextChanged(sender As Object, e As EventArgs) Handles txtNotes.TextChanged

        'Folgende Zeichen verhindern
        Dim Preventchars(2) As String
        Preventchars(0) = ";"
        Preventchars(1) = "<"
        Preventchars(2) = ">"
        Dim CursPos As Integer = txtNotes.SelectionStart
        Dim text As String = txtNotes.Text
        Call Kontr_TextBox_PreventChar(text, CursPos, Preventchars)
        txtNotes.Text = text
        txtNotes.SelectionStart = CursPos
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' With an empty category the category-dependent properties keep their previous values;
        ' date and amount are still processed.
        If cmbCategory.Text <> "" Then
            ItemCategory = cmbCategory.Text
            ' The fuel branch clears the notes and the other branch zeroes the mileage, quantity
            ' and full values, so a saved item only carries the fields of its own kind.
            If cmbCategory.Text = "Tanken" Or cmbCategory.Text = "Fuel" Then
                ' An empty box is stored as 0 instead of being passed to CInt.
                If txtMileage.Text <> "" Then
                    ItemMileage = CInt(txtMileage.Text)
                Else
                    ItemMileage = 0
                End If
                If txtLAmount.Text <> "" Then
                    ItemLAmount = CSng(txtLAmount.Text)
                Else
                    ItemLAmount = 0
                End If
                ItemFull = chkFull.Checked
                ItemNotes = ""
            Else
                ItemMileage = 0
                ItemLAmount = 0
                ItemFull = False
                ItemNotes = txtNotes.Text
            End If
        End If
        ItemDate = dtpDate.Value
        If txtAmount.Text <> "" Then
            ' Zero or negative amounts are rejected, for example "0" gives the message and the
            ' form stays open with focus on the amount.
            If CSng(txtAmount.Text) > 0 Then
                ItemAmount = CSng(txtAmount.Text)
            Else
                ' Any language other than "English" gets the German text.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Der Geldbetrag muss grӧßer als NULL sein. Bitte korrigieren Sie den Betrag!",, MsgTitle)
                    Case "English"
                        MsgBox("The amount of money has to be greater than ZERO. Please correct the amount!",, MsgTitle)
                    Case Else
                        MsgBox("Der Geldbetrag muss grӧßer als NULL sein. Bitte korrigieren Sie den Betrag!",, MsgTitle)
                End Select
                txtAmount.Focus()
                Exit Sub
            End If
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte geben Sie einen Betrag ein!",, MsgTitle)
                Case "English"
                    MsgBox("Please enter an amount!",, MsgTitle)
                Case Else
                    MsgBox("Bitte geben Sie einen Betrag ein!",, MsgTitle)
            End Select
            txtAmount.Focus()
            ' Selecting the (empty) content lets the user type over it right away.
            txtAmount.SelectAll()
            Exit Sub
        End If
        ' Only reached when the amount is present and positive.
        Close()
    End Sub

    ''' <summary>
    ''' Sets every caption for the current language, falling back to German for unknown values. The
    ''' unit properties are inserted in brackets, for example an ItemMileageUnit of "km" gives
    ''' "Mileage [km]" in English. btnOK's caption is not changed here.
    ''' </summary>
    Private Sub Set_Language_frmMainItemChange()
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Eintrag ӓndern..."
                lblCategory.Text = "Kategorie"
                lblDate.Text = "Datum"
                lblMileage.Text = "Tachostand [" & ItemMileageUnit & "]"
                lblLAmount.Text = "Menge [" & ItemLAmountUnit & "]"
                chkFull.Text = "voll..."
                lblNotes.Text = "Notizen"
                lblAmount.Text = "Betrag"
                btnCancel.Text = "Abbrechen"
            Case "English"
                Me.Text = "Change item..."
                lblCategory.Text = "Category"
                lblDate.Text = "Date"
                lblMileage.Text = "Mileage [" & ItemMileageUnit & "]"
                lblLAmount.Text = "Amount [" & ItemLAmountUnit & "]"
                chkFull.Text = "full..."
                lblNotes.Text = "Notes"
                lblAmount.Text = "Amount"
                btnCancel.Text = "Cancel"
            Case Else
                Me.Text = "Eintrag ӓndern..."
                lblCategory.Text = "Kategorie"
                lblDate.Text = "Datum"
                lblMileage.Text = "Tachostand [" & ItemMileageUnit & "]"
                lblLAmount.Text = "Menge [" & ItemLAmountUnit & "]"
                chkFull.Text = "voll..."
                lblNotes.Text = "Notizen"
                lblAmount.Text = "Betrag"
                btnCancel.Text = "Abbrechen"
        End Select
    End Sub

#End Region

End Class
