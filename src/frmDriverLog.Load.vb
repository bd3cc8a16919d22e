Partial Public Class frmDriverLog
    Inherits System.Windows.Forms.Form

    'Zwischenspeicher für die Zeitraumsauswahlty
    Public Property StartDate As DateTime
    Public Property EndDate As DateTime

    'Form wird geladen
    Private Sub frmDriverLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FormDriverLogWarning As New frmDriverLogWarning

        FormDriverLog = Me

        'Soll die Warnung angezeigt werden?
        If (MainOptions.DriverLogWarning = True) Or (MainOptions.DriverLogNoWarningCount >= DriverLogNoWarningCountLimit) Then
            ' Shown when the option is on, or once the warning has been skipped
            ' DriverLogNoWarningCountLimit times in a row. With a limit of 5 and the option off,
            ' it appears on every sixth opening.
            FormDriverLogWarning.ShowDialog()

            ' Restarts the skip count after every showing, including when the option is on.
            MainOptions.DriverLogNoWarningCount = 0
        Else
            MainOptions.DriverLogNoWarningCount = MainOptions.DriverLogNoWarningCount + 1
        End If
        FormDriverLogWarning.Dispose()

        'Sprache einstellen
        Set_Language_frmDriverLog()

        'Zeitraum anzeigen
        cmbPeriod.SelectedIndex = FormMain.cmbPeriod.SelectedIndex

        ' Setting SelectedIndex to its current value does not raise SelectedIndexChanged, so the
        ' handler is called directly to apply the period in every case.
        cmbPeriod_SelectedIndexChanged(sender, e)

        'Grundeinstellungen vornehmen
        Basic_Settings()

        'Falls möglich, wird der Kilometerstand des
        'Standardfahrzeuges eingetragen
        If Not (Determine_RowIdxVehicle(MainOptions.DefVehID) <= -1) Then
            ' A row index of -1 or less means the default vehicle was not found, and the start
            ' mileage is left as it is. Column 2 of the vehicle row supplies the mileage.
            txtMileageStart.Text = TableVehicles.Rows(Determine_RowIdxVehicle(MainOptions.DefVehID))(2)
        End If

        ' End mileage is copied from start mileage even when no vehicle was found, so a new entry
        ' begins with zero distance.
        txtMileageEnd.Text = txtMileageStart.Text

        'Deaktiviert alle nicht verfügbaren Funktionen aufgrund der Programmversion
        Set_FullVersion_DriverLog()

        'Markiert Programmstand als vollständig geladen
        FormLoadFinished = True
    End Sub
End Class
