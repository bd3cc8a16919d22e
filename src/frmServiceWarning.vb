''' <summary>
''' Warns that the default vehicle is due for service and lets the user record a completed service
''' or turn off service monitoring. Load finds the vehicle's row in TableVehicles by matching column
''' 0 against MainOptions.DefVehID. It reads columns 4 and 5 into LastService and Interval and
''' pre-fills the due mileage and the interval. SetLanguage_frmServiceWarning must run after that
''' lookup, because its warning text is built from the same two fields. On OK, the entries are
''' checked against the current mileage in column 2 and stored back into columns 4 and 5. Unticking
''' the monitoring box sets column 3 to False.
''' </summary>
Public Class frmServiceWarning
    ''' <summary>
    ''' Both stay 0 when TableVehicles is Nothing, empty or has no matching row, so the form then
    ''' shows a due mileage of 0.
    ''' </summary>
    Private LastService As Integer = 0
    Private Interval As Integer = 0

    Private Sub frmServiceWarning_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Monitoring starts ticked, so OK leaves column 3 untouched unless the user unticks it.
        ' The entry controls start disabled and are switched on only by
        ' chkServiceDone_CheckedChanged.
        chkMonitorService.Checked = True
        lblServiceAt.Enabled = False
        txtServiceAt.Enabled = False
        lblServiceAtUnit.Enabled = False
        lblServiceInterval.Enabled = False
        txtServiceInterval.Enabled = False
        lblServiceIntervUnit.Enabled = False

        ' Both unit labels show the user's chosen mileage unit.
        lblServiceAtUnit.Text = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
        lblServiceIntervUnit.Text = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")

        If IsNothing(TableVehicles) = False Then
            If TableVehicles.Rows.Count > 0 Then
                For i = 0 To TableVehicles.Rows.Count - 1
                    ' The loop does not stop at a match, so if several rows carry the same ID, the
                    ' last one supplies the values.
                    If TableVehicles.Rows(i).Item(0) = MainOptions.DefVehID Then
                        LastService = CInt(TableVehicles.Rows(i).Item(4))
                        Interval = CInt(TableVehicles.Rows(i).Item(5))
                    End If
                Next
            End If
        End If

        ' Pre-fills the entry box with the due mileage. For example, a last service at 15000 with
        ' an interval of 20000 shows 35000.
        txtServiceAt.Text = CStr(LastService + Interval)
        txtServiceInterval.Text = CStr(Interval)

        ' Must follow the lookup, because the warning label reads LastService and Interval.
        SetLanguage_frmServiceWarning()
    End Sub

    Private Sub txtServiceAt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServiceAt.Click
        txtServiceAt.SelectAll()
    End Sub
    Private Sub txtServiceAt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServiceAt.KeyPress
        ' Enter moves the user from the mileage box to the interval box. The comparison result is
        ' tested against True.
        If e.KeyChar = Chr(13) = True Then
            txtServiceInterval.Focus()
        End If
    End Sub

    Private Sub txtServiceAt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServiceAt.TextChanged
        Dim SelektStart As Integer
        Dim Text As String
        ' The caret position and text are handed to Kontr_TextBox_Integer and then written back,
        ' so the box shows whatever that check leaves. Assigning Text raises TextChanged again
        ' only when the text actually differs.
        SelektStart = txtServiceAt.SelectionStart
        Text = txtServiceAt.Text
        Kontr_TextBox_Integer(Text, SelektStart)
        txtServiceAt.Text = Text
        txtServiceAt.SelectionStart = SelektStart
    End Sub

    Private Sub chkServiceDone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkServiceDone.CheckedChanged
        ' All six entry controls follow this box, so values can be edited only after the user
        ' confirms the service was done.
        lblServiceAt.Enabled = chkServiceDone.Checked
        txtServiceAt.Enabled = chkServiceDone.Checked
        lblServiceAtUnit.Enabled = chkServiceDone.Checked
        lblServiceInterval.Enabled = chkServiceDone.Checked
        txtServiceInterval.Enabled = chkServiceDone.Checked
        lblServiceIntervUnit.Enabled = chkServiceDone.Checked
    End Sub

    Private Sub txtServiceInterval_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServiceInterval.Click
        txtServiceInterval.SelectAll()
    End Sub
    Private Sub txtServiceInterval_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServiceInterval.KeyPress
        If e.KeyChar = Chr(13) = True Then
            ' Enter in the interval box acts like the OK button, passing the key event along as
            ' its EventArgs.
            btnOK_Click(sender, e)
        End If
    End Sub
    Private Sub txtServiceInterval_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServiceInterval.TextChanged
        Dim SelektStart As Integer
        Dim Text As String
        SelektStart = txtServiceInterval.SelectionStart
        Text = txtServiceInterval.Text
        Kontr_TextBox_Integer(Text, SelektStart)
        txtServiceInterval.Text = Text
        txtServiceInterval.SelectionStart = SelektStart
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Integer = 0

        ' Values are validated and saved only when service done is ticked; otherwise the old
        ' columns 4 and 5 stay as they are.
        If chkServiceDone.Checked = True Then
            If IsNothing(TableVehicles) = False Then
                If TableVehicles.Rows.Count > 0 Then
                    For i = 0 To TableVehicles.Rows.Count - 1
                        If TableVehicles.Rows(i).Item(0) = MainOptions.DefVehID Then
                            ' The entered mileage may not exceed the vehicle's current mileage in
                            ' column 2. For example, with 30000 current, entering 31000 triggers
                            ' the message.
                            If CInt(txtServiceAt.Text) > TableVehicles.Rows(i).Item(2) Then
                                ' it is not allowed that the mileage at the last service is higher than the current vehicle mileage
                                Select Case MainOptions.Language
                                    ' Any language other than "Deutsch" or "English" falls back to
                                    ' the German text.
                                    Case Is = "Deutsch"
                                        MsgBox("Tachometerstand des letzten Service ist hӧher als aktueller Tachometerstand. Bitte korrigieren!", vbOKOnly, MsgTitle)
                                    Case Is = "English"
                                        MsgBox("Mileage at last service is higher than current mileage. Please correct!", vbOKOnly, MsgTitle)
                                    Case Else
                                        MsgBox("Tachometerstand des letzten Service ist hӧher als aktueller Tachometerstand. Bitte korrigieren!", vbOKOnly, MsgTitle)
                                End Select
                                txtServiceAt.SelectAll()
                                ' Leaving here keeps the dialog open, and it also skips the
                                ' monitoring step below, so a rejected entry changes nothing.
                                Exit Sub
                            Else
                                ' store customized values for next service
                                TableVehicles.Rows(i).Item(4) = CInt(txtServiceAt.Text)
                                TableVehicles.Rows(i).Item(5) = CInt(txtServiceInterval.Text)
                            End If
                        End If
                    Next
                End If
            End If
        End If

        ' Runs whether or not a service was recorded, so monitoring can be switched off on its
        ' own.
        If chkMonitorService.Checked = False Then
            ' user de-selected the monitoring of the service for this vehicle
            If IsNothing(TableVehicles) = False Then
                If TableVehicles.Rows.Count > 0 Then
                    For i = 0 To TableVehicles.Rows.Count - 1
                        If TableVehicles.Rows(i).Item(0) = MainOptions.DefVehID Then
                            ' set monitoring of this vehicle to NOT
                            TableVehicles.Rows(i).Item(3) = False
                        End If
                    Next
                End If
            End If
        End If

        ' The form closes only after both steps succeed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills all captions in German for "Deutsch" and for any unrecognized language, and in English
    ''' for "English". The warning includes the vehicle name from Erm_FzgName and the due mileage
    ''' LastService + Interval.
    ''' </summary>
    Private Sub SetLanguage_frmServiceWarning()
        Select Case MainOptions.Language
            Case Is = "Deutsch"
                lblServiceAt.Text = "bei:"
                lblServiceInterval.Text = " / Intervall:"
                lblWarning.Text = "Für das Fahrzeug '" & Erm_FzgName(MainOptions.DefVehID) & "' ist ein Service fӓllig seit Tachometerstand " & CStr(LastService + Interval) & "." & vbLf & "...bitte bestӓtigen Sie in diesem Fenster ob und wann der Service durchgeführt wurde. Falls Sie keine weiteren Mitteilungen erhalten mӧchten, deselektieren Sie einfach das unterste Hӓkchen..."
                chkMonitorService.Text = "Weiterhin Servicemitteilungen für dieses Fahrzeug anzeigen..."
            Case Is = "English"
                lblServiceAt.Text = "at:"
                lblServiceInterval.Text = " / interval:"
                lblWarning.Text = "The vehicle '" & Erm_FzgName(MainOptions.DefVehID) & "' is due for service since mileage " & CStr(LastService + Interval) & "." & vbLf & "...please confirm in this window whether and when the service was done. If you do not wish to continue to monitore the service of this vehicle, simply de-select the lower check box..."
                chkMonitorService.Text = "Keep monitoring service for this vehicle..."
            Case Else
                lblServiceAt.Text = "bei:"
                lblServiceInterval.Text = " / Intervall:"
                lblWarning.Text = "Für das Fahrzeug '" & Erm_FzgName(MainOptions.DefVehID) & "' ist ein Service fӓllig seit Tachometerstand " & CStr(LastService + Interval) & "." & vbLf & "...bitte bestӓtigen Sie in diesem Fenster ob und wann der Service durchgeführt wurde. Falls Sie keine weiteren Mitteilungen erhalten mӧchten, deselektieren Sie einfach das unterste Hӓkchen..."
                chkMonitorService.Text = "Weiterhin Servicemitteilungen für dieses Fahrzeug anzeigen..."
        End Select
    End Sub
End Class
