''' <summary>
''' Collects a new name and rejects any name found in the caller-supplied NamesForbidden list. On
''' Load, the language routine fills the label, button and message texts, then the text box gets
''' DefaultItemName and the caption gets Titel. OK and Enter run one validation path: empty input
''' shows a localized prompt and restores the default, a name equal to a forbidden entry shows
''' MsgTextNotAllowedName and selects the text for retyping, and any other name is stored in
''' ItemName before the form closes. Cancel sets ItemName to Nothing, so callers read Nothing as an
''' abort. NamesForbidden must be filled before the form loads.
''' </summary>
Public Class frmMiscChangeName

    'Description: creates a dialog for entering a new name

    Private MsgTextNotAllowedName As String = Nothing

    Public Property ItemName As String = Nothing
    Public Property DefaultItemName As String
    Public Property Titel As String
    Public Property NamesForbidden As System.Collections.IList

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        NamesForbidden = New List(Of String)   'Liste die die verbotenen Namen enthält
    End Sub

    Private Sub frmMiscPromtName_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        SpracheEinst_frmMiscPromtName()

        txtName.Text = DefaultItemName

        ' Assigned after the language routine, so Titel replaces the caption that routine just
        ' set.
        Me.Text = Titel 'Dialog Titel
    End Sub

    Private Sub txtName_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter reuses the OK handler so the keyboard path gets exactly the same validation
            ' and close behaviour as the button.
            Call btnOK_Click(sender, e)
        End If
    End Sub

    Private Sub btnAbbrechen_Click(sender As Object, e As System.EventArgs) Handles btnAbbrechen.Click

        ' Clearing ItemName makes the result Nothing even if an earlier OK on this instance had
        ' stored a name.
        ItemName = Nothing  'neuer Name
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Dim ok As Boolean = True
        Dim i As Integer = 0

        If txtName.Text <> "" Then  'Es wurde ein Wert eingegeben
            ' An empty list skips the loop, so any non-empty text is accepted.
            If NamesForbidden.Count > 0 Then  'OK, prüfen ob es ein gültiger Name ist
                'überprüfen ob der Name schon vorhanden ist:
                For i = 0 To NamesForbidden.Count - 1
                    ' Each forbidden entry is compared with "=" against the whole text, and the
                    ' first match ends the search with ok = False.
                    If txtName.Text = NamesForbidden(i) Then
                        ok = False
                        Exit For
                    End If
                Next

            End If

            If ok = False Then
                ' This text is only assigned by the language routine at Load, so the form must
                ' have loaded before it is shown.
                MsgBox(MsgTextNotAllowedName, MsgBoxStyle.OkOnly, MsgTitle)
                txtName.Focus()
                ' Selecting the whole text lets the user overwrite the rejected name at once.
                txtName.SelectionStart = 0
                txtName.SelectionLength = txtName.Text.Length
            Else 'Name wird von der Liste akzeptiert

                ItemName = txtName.Text 'neuer Name

                Me.Close()
            End If
        Else 'keinen Wert eingegebn
            Select Case MainOptions.Language

                Case "Deutsch"
                    MsgBox("Bitte geben Sie einen Namen ein!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("Please enter a name!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "Espanol"
                    MsgBox("Favor introducir un nombre!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Bitte geben Sie einen Namen ein!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select

            ' Empty input is replaced by DefaultItemName rather than left blank, so the next OK
            ' will validate the default.
            txtName.Text = DefaultItemName
            txtName.Focus()

        End If

    End Sub

    Private Sub SpracheEinst_frmMiscPromtName()

        Select Case MainOptions.Language

            Case "Deutsch"
                Me.Text = "Name"
                btnAbbrechen.Text = "Abbrechen"

                lblBezeichnung.Text = "Bitte geben Sie einen Namen ein..."
                MsgTextNotAllowedName = "Dieser Name ist bereits vergeben. Bitte wählen Sie einen anderen."

            Case "English"
                Me.Text = "Name"
                btnAbbrechen.Text = "Cancel"

                lblBezeichnung.Text = "Please enter a name..."
                MsgTextNotAllowedName = "This name has already been used. Please choose another one."

            Case "Espanol"
                Me.Text = "Nombre"
                btnAbbrechen.Text = "Cancelar"

                lblBezeichnung.Text = "Favor introducir un nombre..."
                MsgTextNotAllowedName = "Este nombre ya ha sido usado. Favor elegir otro."

            Case Else
                Me.Text = "Name"
                btnAbbrechen.Text = "Abbrechen"

                lblBezeichnung.Text = "Bitte geben Sie einen Namen ein..."
                MsgTextNotAllowedName = "Dieser Name ist bereits vergeben. Bitte wählen Sie einen anderen."

        End Select

    End Sub
End Class
