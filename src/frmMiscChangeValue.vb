''' <summary>
''' Collects a numeric value as text, starting from DefaultItemValue. Load applies the language
''' texts, then sets the caption from Titel and shows the default with four decimals, for example
''' 2.5 as 2.5000 with the current culture's decimal separator. Every edit passes the text and caret
''' position to mdlCheckFunctions.Kontr_TextBox_Zahl and writes both back. OK and Enter store the
''' text unparsed in ItemValue and close, or on empty input show a localized prompt and restore the
''' default.
''' </summary>
Public Class frmMiscChangeValue

    Public Property ItemValue As String = Nothing
    Public Property DefaultItemValue As Single
    Public Property Titel As String

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub frmMiscChangeValue_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call Set_Language_frmMiscChangeValue()

        Me.Text = Titel 'Dialog Titel

        txtValue.Text = Format(DefaultItemValue, "0.0000")

    End Sub

    Private Sub txtValue_TextChanged(sender As Object, e As System.EventArgs) Handles txtValue.TextChanged
        Dim cursorPos As Integer
        Dim inputText As String

        'Textboxdaten überprüfen
        cursorPos = txtValue.SelectionStart
        inputText = txtValue.Text
        ' The text and caret are passed in and written back afterwards, so any change the check
        ' makes reaches the box.
        Call mdlCheckFunctions.Kontr_TextBox_Zahl(inputText, cursorPos)
        txtValue.Text = inputText
        ' Restoring the caret is needed because assigning Text otherwise moves the insertion point
        ' away from where the user was typing.
        txtValue.SelectionStart = cursorPos

    End Sub

    Private Sub txtValue_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        ' Enter runs the OK handler, so keyboard confirmation follows the same empty check and
        ' close path.
        If e.KeyChar = Chr(13) Then
            Call btnOK_Click(sender, e)
        End If

    End Sub

    Private Sub btnAbbrechen_Click(sender As Object, e As System.EventArgs) Handles btnAbbrechen.Click

        ' ItemValue is not touched here, so a fresh dialog cancelled this way still returns
        ' Nothing.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click

        If txtValue.Text <> "" Then 'Wert eingetragen
            ' The value is kept as the entered string; any numeric conversion is left to the
            ' caller.
            ItemValue = txtValue.Text  'neuer Wert

            Me.Close()
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte geben Sie einen Wert ein!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("Please enter a value!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "Espanol"
                    MsgBox("Favor ingresar un valor!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Bitte geben Sie einen Wert ein!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select

            ' Empty input is reset to the formatted default instead of staying blank.
            txtValue.Text = Format(DefaultItemValue, "0.0000")
            txtValue.Focus()
        End If

    End Sub

    Private Sub Set_Language_frmMiscChangeValue()

        Select Case MainOptions.Language

            Case "Deutsch"
                Me.Text = "Wert"
                btnAbbrechen.Text = "Abbrechen"

                lblBezeichnung.Text = "Bitte geben Sie einen Wert ein..."

            Case "English"
                Me.Text = "Value"
                btnAbbrechen.Text = "Cancel"

                lblBezeichnung.Text = "Please enter a value..."

            Case "Espanol"
                Me.Text = "Valor"
                btnAbbrechen.Text = "Cancelar"

                lblBezeichnung.Text = "Favor ingresar un valor..."

            Case Else
                Me.Text = "Wert"
                btnAbbrechen.Text = "Abbrechen"

                lblBezeichnung.Text = "Bitte geben Sie einen Wert ein..."

        End Select

    End Sub
End Class
