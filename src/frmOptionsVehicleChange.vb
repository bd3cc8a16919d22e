' Lets the user edit one vehicle's name, mileage, service-reminder flag, last-service mileage and
' service interval. The caller fills the properties, Load copies them into the controls, and only
' a successful OK copies the edited controls back into the same properties before closing. Cancel
' closes and leaves the properties as they were. Enter moves from the name box to the mileage box
' and from the last-service box to the interval box, and Enter in the mileage or interval box runs
' OK. The captions and the message text follow MainOptions.Language, and any value other than
' "English" gets German.
Imports CarOrganizer_30.mdlMiscFunctions
Imports CarOrganizer_30.mdlDataInOut
Imports CarOrganizer_30.mdlCheckFunctions

Public Class frmOptionsVehicleChange

    Private _VehID As Integer = -1
    Public Property VehID() As Integer
        Get
            Return _VehID
        End Get
        Set(ByVal value As Integer)
            _VehID = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Nothing, and assigning Nothing to txtVehName.Text in Load leaves the box empty.
    ''' </summary>
    Private _VehName As String = Nothing
    Public Property VehName() As String
        Get
            Return _VehName
        End Get
        Set(ByVal value As String)
            _VehName = value
        End Set
    End Property

    ''' <summary>
    ''' The Integer properties are only ever written by btnOK_Click, so they keep the caller's
    ''' values when the form is cancelled.
    ''' </summary>
    Private _VehMileage As Integer = 0
    Public Property VehMileage() As Integer
        Get
            Return _VehMileage
        End Get
        Set(ByVal value As Integer)
            _VehMileage = value
        End Set
    End Property

    ''' <summary>
    ''' Decides whether the service fields are enabled and whether OK rejects or silently corrects a
    ''' last-service mileage above the current mileage.
    ''' </summary>
    Private _VehMonitorService As Boolean = False
    Public Property VehMonitorSerice() As Boolean
        Get
            Return _VehMonitorService
        End Get
        Set(ByVal value As Boolean)
            _VehMonitorService = value
        End Set
    End Property

    Private _VehLastService As Integer = 0
    Public Property VehLastService() As Integer
        Get
            Return _VehLastService
        End Get
        Set(ByVal value As Integer)
            _VehLastService = value
        End Set
    End Property

    Private _VehServInterv As Integer = 0
    Public Property VehServInterv() As Integer
        Get
            Return _VehServInterv
        End Get
        Set(ByVal value As Integer)
            _VehServInterv = value
        End Set
    End Property

    Private Sub frmOptionsVehicleChange_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' --- set form language and labels first
        Call SetLanguage_frmOptionsVehicleChange()

        ' --- load vehicle based information
        txtVehName.Text = VehName
        ' The Integer is converted implicitly to text, so 12345 shows as "12345".
        txtVehMil.Text = VehMileage
        chkVehService.Checked = VehMonitorSerice
        txtVehLastServ.Text = VehLastService
        txtVehServiceMil.Text = VehServInterv

        ' Called directly because setting Checked to the value it already has raises no
        ' CheckedChanged event. For example, a loaded False on an unchecked box would otherwise
        ' leave the service fields in their designer state.
        chkVehService_CheckedChanged(sender, e)
    End Sub

    Private Sub txtVehName_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVehName.KeyPress
        ' The contents are selected so that typing replaces the old mileage instead of appending
        ' to it.
        If e.KeyChar = ControlChars.Cr Then
            txtVehMil.Focus()
            txtVehMil.SelectAll()
        End If
    End Sub

    Private Sub txtVehMil_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVehMil.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ' This passes KeyPressEventArgs where EventArgs is expected, which works because it
            ' derives from EventArgs. The last-service and interval boxes are not visited on this
            ' Enter path.
            btnOK_Click(sender, e)
        End If
    End Sub

    Private Sub txtVehMil_TextChanged(sender As Object, e As System.EventArgs) Handles txtVehMil.TextChanged
        ' --- dynamic check if this textbox actually only contains numbers...
        Dim SelStart As Integer = txtVehMil.SelectionStart
        ' The caret position is saved first because assigning Text in the last step moves the
        ' caret, and it is restored afterwards.
        Dim TextCheck As String = txtVehMil.Text

        ' TextCheck and SelStart are read back after this call, so any corrected text and caret
        ' position it leaves in them are written to the box.
        Call Kontr_TextBox_Integer(TextCheck, SelStart)

        ' --- set checked/corrected values back to textbox
        txtVehMil.Text = TextCheck
        txtVehMil.SelectionStart = SelStart
    End Sub

    Private Sub txtVehLastServ_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVehLastServ.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            txtVehServiceMil.Focus()
            txtVehServiceMil.SelectAll()
        End If
    End Sub

    Private Sub txtVehLastServ_TextChanged(sender As Object, e As System.EventArgs) Handles txtVehLastServ.TextChanged
        ' --- dynamic check if this textbox actually only contains numbers...
        Dim SelStart As Integer = txtVehLastServ.SelectionStart
        ' Same save, check and restore sequence as for the mileage box.
        Dim TextCheck As String = txtVehLastServ.Text

        Call Kontr_TextBox_Integer(TextCheck, SelStart)

        ' --- set checked/corrected values back to textbox
        txtVehLastServ.Text = TextCheck
        txtVehLastServ.SelectionStart = SelStart
    End Sub

    Private Sub txtVehServiceMil_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVehServiceMil.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            btnOK_Click(sender, e)
        End If
    End Sub

    Private Sub txtVehServiceMil_TextChanged(sender As Object, e As System.EventArgs) Handles txtVehServiceMil.TextChanged
        ' --- dynamic check if this textbox actually only contains numbers...
        Dim SelStart As Integer = txtVehServiceMil.SelectionStart
        ' Same save, check and restore sequence as for the mileage box.
        Dim TextCheck As String = txtVehServiceMil.Text

        Call Kontr_TextBox_Integer(TextCheck, SelStart)

        ' --- set checked/corrected values back to textbox
        txtVehServiceMil.Text = TextCheck
        txtVehServiceMil.SelectionStart = SelStart
    End Sub

    ''' <summary>
    ''' Only enables or disables the two labels and boxes. Their contents stay, so OK still saves
    ''' the last-service and interval values while the reminder is off.
    ''' </summary>
    Private Sub chkVehService_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVehService.CheckedChanged
        If chkVehService.Checked = True Then

            lblVehLastServ.Enabled = True
            txtVehLastServ.Enabled = True
            lblVehServInterv.Enabled = True
            txtVehServiceMil.Enabled = True

        Else

            lblVehLastServ.Enabled = False
            txtVehLastServ.Enabled = False
            lblVehServInterv.Enabled = False
            txtVehServiceMil.Enabled = False

        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' --- Kosmetik...
        Me.Close()
    End Sub

    ''' <summary>
    ''' With the reminder on, a last service above the current mileage is rejected. For example,
    ''' last 52000 against current 50000 shows the message, focuses the field and exits, so the form
    ''' stays open and no property changes. Equal values pass because the test is a strict
    ''' greater-than. With the reminder off, the same case silently resets the last service to 0 and
    ''' the save continues.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        ' --- check last service mileage
        If chkVehService.Checked = True Then

            If CInt(txtVehLastServ.Text) > CInt(txtVehMil.Text) Then

                ' Any language other than "Deutsch" or "English" falls to Case Else, which repeats
                ' the German text.
                Dim lngg As String = MainOptions.Language
                Select Case lngg
                    Case "Deutsch"
                        MsgBox("Tachometerstand des letzten Service ist hӧher als aktueller Tachometerstand. Bitte korrigieren!", vbOKOnly, MsgTitle)
                    Case "English"
                        MsgBox("Mileage at last service is higher than current mileage. Please correct!", vbOKOnly, MsgTitle)
                    Case Else
                        MsgBox("Tachometerstand des letzten Service ist hӧher als aktueller Tachometerstand. Bitte korrigieren!", vbOKOnly, MsgTitle)
                End Select

                txtVehLastServ.Focus()
                txtVehLastServ.SelectAll()

                Exit Sub

            End If

        Else

            If CInt(txtVehLastServ.Text) > CInt(txtVehMil.Text) Then
                ' After this reset, the CInt on the next line saves a last service of 0.
                txtVehLastServ.Text = "0"
            End If

        End If

        ' Reached only after the check above has passed or corrected the value, so the properties
        ' never receive a rejected combination.
        VehName = txtVehName.Text
        VehMileage = CInt(txtVehMil.Text)
        VehMonitorSerice = chkVehService.Checked
        VehLastService = CInt(txtVehLastServ.Text)
        VehServInterv = CInt(txtVehServiceMil.Text)

        ' --- kosmetik.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Sets the form caption, the Cancel button, the labels and the checkbox text, while btnOK
    ''' keeps its designer text. The mileage labels append the unit name that
    ''' Translate_Unit_Idx_To_Name returns for MainOptions.UnitMileage: in square brackets for
    ''' current mileage and in parentheses for the two service fields.
    ''' </summary>
    Private Sub SetLanguage_frmOptionsVehicleChange()
        ' --- Set language

        Dim lng As String = MainOptions.Language
        Select Case lng

            Case "Deutsch"
                ' --- Translate Form
                Me.Text = "Fahrzeug ӓndern..."
                ' --- Translate Form buttons
                btnCancel.Text = "Abbrechen"
                ' --- Translate Form labels
                lblVehName.Text = "Name"

                lblVehMileage.Text = "Tachostand [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]"
                lblVehLastServ.Text = "Letzter Service (" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & ")"
                lblVehServInterv.Text = "Service Intervall (" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & ")"

                chkVehService.Text = "Mitteilung Service"

            Case "English"
                ' --- Translate Form
                Me.Text = "Change vehicle..."
                ' --- Translate Form buttons
                btnCancel.Text = "Cancel"
                ' --- Translate Form labels
                lblVehName.Text = "Name"

                lblVehMileage.Text = "Mileage [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]"
                lblVehLastServ.Text = "Last service (" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & ")"
                lblVehServInterv.Text = "Service interval (" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & ")"

                chkVehService.Text = "Reminder for service"

            ' Repeats the German captions so that an unknown language setting still gives a fully
            ' labelled form.
            Case Else
                ' --- Translate Form
                Me.Text = "Fahrzeug ӓndern..."
                ' --- Translate Form buttons
                btnCancel.Text = "Abbrechen"
                ' --- Translate Form labels
                lblVehName.Text = "Name"

                lblVehMileage.Text = "Tachostand [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]"
                lblVehLastServ.Text = "Letzter Service (" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & ")"
                lblVehServInterv.Text = "Service Intervall (" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & ")"

                chkVehService.Text = "Mitteilung Service"
        End Select


    End Sub

End Class
