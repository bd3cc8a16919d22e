' This partial form shows one evaluation chart and keeps a check-box list of vehicles for
' comparison. On load it runs the button handler named by ChartType and builds TableCompVeh from
' the shared TableVehicles, row by row in the same order. It then fills the derived expense,
' category and consumption tables and calls DrawChart. Grid clicks, the select-all toggle and
' colour changes refresh the grid and redraw the chart. On close the check states are copied back
' into column 6 of TableVehicles by row position. The form also saves a screenshot of the chart
' and, in the full version only, prints it.
Imports System.Drawing.Printing

Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Together with EndDate, this sets the date range passed to the Determine_ calculations and
    ''' shown in the chart title text.
    ''' </summary>
    Public Property StartDate As Date
    Public Property EndDate As Date
    ''' <summary>
    ''' Chooses the handler that runs on load, the options tab opened by a double-click and the
    ''' print document name. Any value other than the four handled strings runs no handler.
    ''' </summary>
    Public Property ChartType As String


    ''' <summary>
    ''' The ChartType handler runs before the vehicle table and the data tables are built, so it may
    ''' only set titles and buttons. The chart itself is drawn once, after all tables are ready.
    ''' </summary>
    Private Sub frmEvaluation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load Language-Library
        Set_Language_frmEvaluation()

        ' Load the comboBox for the observated period
        cmbPeriod.SelectedIndex = FormMain.cmbPeriod.SelectedIndex

        ' Set the First Tabpage Selected
        tabEvaluation.SelectedTab = tabView

        ' Load Selected Chart
        Select Case ChartType

            Case "FuelConsumption" : btnFuelConsumption_Click(sender, e)
            Case "CostOverview" : btnCostOverview_Click(sender, e)
            Case "Mileage" : btnMileage_Click(sender, e)
            Case "Comparison" : btnComparison_Click(sender, e)

        End Select


        ' Load the Vehicle-Selectionlist
        TableCompVeh = New DataTable

        ' Columns added by name alone default to String, so column 0 is changed to Boolean to hold
        ' check states. This is allowed here because the table has no rows yet.
        TableCompVeh.Columns.Add("Selected")
        TableCompVeh.Columns.Add("Name")

        TableCompVeh.Columns(0).DataType = GetType(Boolean)

        If Not IsNothing(TableVehicles) Then
            If TableVehicles.Rows.Count > 0 Then
                For Counter As Integer = 0 To TableVehicles.Rows.Count - 1
                    Dim NewRow As DataRow
                    NewRow = TableCompVeh.NewRow
                    ' Column 6 of TableVehicles holds each vehicle's shown flag, and column 1
                    ' holds its name. TotalVehShown is added to from its current value, not reset
                    ' first.
                    If TableVehicles.Rows(Counter).Item(6) = True Then
                        NewRow.Item(0) = True
                        TotalVehShown += 1
                    Else
                        NewRow.Item(0) = False
                    End If
                    NewRow.Item(1) = TableVehicles.Rows(Counter).Item(1)
                    ' Rows are appended in TableVehicles order, and FormClosed depends on this
                    ' when it writes the flags back by index.
                    TableCompVeh.Rows.Add(NewRow)
                Next
            End If
        End If
        ' Category sums are built from TableChartsShow, so these steps must run in this order.
        Show_VehicleComparisonTable()

        ' Calculate TableChartsShow
        Determine_TableShowGraphExpenses(TableChartsShow, TableExpenses, StartDate, EndDate)

        ' Calculate all Expenses for the ShowInEval_Category
        Determine_TableCategorySum(TableCategorySum, TableChartsShow)

        ' Calculate the Fuel Consumption for Today
        Determine_TableShowFuelConsumption(TableConsumption, TableExpenses, StartDate, EndDate)

        ' Draw a Chart
        DrawChart()

        ' Set Full-Version actions
        Set_FullVersion_Evaluation()


        FormLoadFinished = True

    End Sub

    Private Sub frmEvaluation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Check if TableCompVeh needs to be updated again
        If Not IsNothing(TableVehicles) And Not IsNothing(TableCompVeh) Then
            ' The write-back runs only when both tables have the same row count. If the vehicle
            ' list changed size while the form was open, no flags are copied.
            If TableCompVeh.Rows.Count > 0 And TableCompVeh.Rows.Count = TableVehicles.Rows.Count Then
                For Counter As Integer = 0 To TableCompVeh.Rows.Count - 1
                    TableVehicles.Rows(Counter).Item(6) = CBool(TableCompVeh.Rows(Counter).Item(0))
                Next
            End If
        End If
    End Sub

    Private Sub picEvaluation_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picEvaluation.DoubleClick
        Dim FormCalled As New frmEvaluationOptions

        ' Select the right tab from the called form
        If ChartType = "FuelConsumption" Or ChartType = "Mileage" Then
            FormCalled.tabEvalOptions.SelectedIndex = 0
        ElseIf ChartType = "CostOverview" Then
            FormCalled.tabEvalOptions.SelectedIndex = 1
        Else
            FormCalled.tabEvalOptions.SelectedIndex = 2
        End If

        ' Show the form
        FormCalled.ShowDialog()

        ' Redraw the chart
        DrawChart()
    End Sub

    ''' <summary>
    ''' Toggles all check boxes. If more than half are checked, all are cleared; otherwise all are
    ''' checked. With 5 rows and 3 checked, 3 &gt; 2.5, so all are cleared and TotalVehShown becomes
    ''' 0. With 4 rows and 2 checked, 2 &gt; 2 is false, so all are checked and TotalVehShown
    ''' becomes 4.
    ''' </summary>
    Private Sub btnCompSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompSelect.Click

        ' Only opposite shown Vehicles as now marked
        TotalVehShown = 0

        If Not IsNothing(TableCompVeh) Then
            If TableCompVeh.Rows.Count > 0 Then


                For Counter As Integer = 0 To TableCompVeh.Rows.Count - 1
                    If TableCompVeh.Rows(Counter).Item(0) = True Then TotalVehShown += 1
                Next


                For Counter2 As Integer = 0 To TableCompVeh.Rows.Count - 1

                    ' Check if primary more than half of the Vehicles for the Selection are Shown
                    '   -> check false, don't check if primary less half of the vehicles are shown
                    '      -> mark shown
                    If TotalVehShown > TableCompVeh.Rows.Count / 2 Then
                        TableCompVeh.Rows(Counter2).Item(0) = False
                    Else
                        TableCompVeh.Rows(Counter2).Item(0) = True
                    End If

                Next

                ' If TotalVehShown > half Total Vehicles        Then TotalVehShown = 0
                ' If TotalVehShown <= half Total Vehicles       Then TotalVehShown = All Vehicles()
                If TotalVehShown > TableCompVeh.Rows.Count / 2 Then
                    TotalVehShown = 0
                Else
                    TotalVehShown = TableCompVeh.Rows.Count
                End If

            End If
        End If
        ' Redraw Select-Grid
        Show_VehicleComparisonTable()

        ' Draw a Chart
        DrawChart()
    End Sub

    ''' <summary>
    ''' Each mouse release on the grid refreshes the grid and the chart, so a toggled check box
    ''' shows at once.
    ''' </summary>
    Private Sub dgvComparison_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvComparison.MouseUp

        Show_VehicleComparisonTable()

        DrawChart()

    End Sub

    Private Sub dgvComparison_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvComparison.DoubleClick
        cmnChangeColor_Click(sender, e)
    End Sub

    Private Sub cmnChangeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnChangeColor.Click


        ' A result of -1 means no usable selection, so the colour dialog is skipped. The same
        ' index is looked up again for the preload and for the store.
        If SelIdx_ColorOverview(MainOptions.Color_Column_Comparison, dgvComparison) > -1 Then


            ' Last Color preload in dialog Color
            cdlEvaluation.Color = MainOptions.Color_Column_Comparison(SelIdx_ColorOverview(MainOptions.Color_Column_Comparison, dgvComparison))

            ' Show Form
            If cdlEvaluation.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Change Chart Color
                MainOptions.Color_Column_Comparison(SelIdx_ColorOverview(MainOptions.Color_Column_Comparison, dgvComparison)) = cdlEvaluation.Color
            End If

        End If

        ' Runs even when the dialog was cancelled, so the grid and chart always show the current colours.
        Show_VehicleComparisonTable()

        DrawChart()

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Copies pixels straight from the screen, so anything covering the chart at that moment is
    ''' captured too. The fixed border and title-bar sizes place the source area. For example, with
    ''' Me.Left 100 and picEvaluation.Left 10, X = 100 + 3 + 10 = 113. Y assumes the picture sits
    ''' directly below tabEvaluation.
    ''' </summary>
    Private Sub btnSavePic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePic.Click

        Dim FrameBorder_Width As Integer = 3
        Dim Titlebar_Height As Integer = 29

        Dim SourceRect As New Rectangle(Me.Left + FrameBorder_Width + picEvaluation.Left, Me.Top + Titlebar_Height + tabEvaluation.Bottom, picEvaluation.Width, picEvaluation.Height)

        Dim bitmap As New Bitmap(SourceRect.Width, SourceRect.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim diag_FileType As String = "jpg"
        Dim g As Graphics = Graphics.FromImage(bitmap)

        ' Capture Screenshot from screen
        g.CopyFromScreen(SourceRect.X, SourceRect.Y, 0, 0, SourceRect.Size, CopyPixelOperation.SourceCopy)
        g.Dispose()

        ' Set Default Path for sfd
        Try
            sfdEvaluation.InitialDirectory = MainOptions.DefaultPath
        Catch ex As Exception
            ' Used when assigning the stored default path throws.
            sfdEvaluation.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End Try

        ' Set Language for Open-Datafile
        Select Case MainOptions.Language

            ' An unrecognised language falls back to the German text, as in the other language
            ' switches in this form. The filter does not offer TIFF, although a typed .tif or
            ' .tiff name is still saved below.
            Case "Deutsch" : sfdEvaluation.Filter = "Bildateien (*.jpg, *.bmp, *.gif, *.png,)|*.jpg;*.bmp;*.gif;*.png"
            Case "English" : sfdEvaluation.Filter = "Image files (*.jpg, *.bmp, *.gif, *.png,)|*.jpg;*.bmp;*.gif;*.png"
            Case Else : sfdEvaluation.Filter = "Bildateien (*.jpg, *.bmp, *.gif, *.png,)|*.jpg;*.bmp;*.gif;*.png"

        End Select

        sfdEvaluation.FileName = "Capture.jpg"

        If sfdEvaluation.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' Check if selected filename is long enought
            If sfdEvaluation.FileName.Length > 4 Then

                ' Check which file type to save
                diag_FileType = System.IO.Path.GetExtension(sfdEvaluation.FileName).TrimStart("."c)

                ' Save Bitamp with selected fyletype
                Select Case diag_FileType.ToLower
                    ' An extension outside these cases writes no file, yet the folder part of the
                    ' chosen name is still stored as DefaultPath.
                    Case "jpg", "jpeg" : bitmap.Save(sfdEvaluation.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case "tif", "tiff" : bitmap.Save(sfdEvaluation.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
                    Case "bmp" : bitmap.Save(sfdEvaluation.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                    Case "gif" : bitmap.Save(sfdEvaluation.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                    Case "png" : bitmap.Save(sfdEvaluation.FileName, System.Drawing.Imaging.ImageFormat.Png)
                End Select


                ' Save Default FileLocation
                MainOptions.DefaultPath = Mid(sfdEvaluation.FileName, 1, sfdEvaluation.FileName.Length - GetFileNameFromPath(sfdEvaluation.FileName).Length)

            End If

        End If

        ' The bitmap is released whether the user saved or cancelled.
        bitmap.Dispose()

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Outside the full version, printing is replaced by a dialog that names the blocked
        ' function in the current language.
        If MainOptions.FullVersion = True Then
            dlgPrintEvaluation.Document = prdEvaluation
            If dlgPrintEvaluation.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Set the Document Name
                If ChartType = "Comparison" Then
                    ' Printout an Vehicle Comparison
                    Select Case MainOptions.Language
                        Case "Deutsch" : prdEvaluation.DocumentName = "Auswertung_Vergleich"
                        Case "English" : prdEvaluation.DocumentName = "Evaluation_Comparison"
                        Case Else : prdEvaluation.DocumentName = "Auswertung_Vergleich"
                    End Select
                Else

                    ' Printout an Selected Vehicle
                    Select Case MainOptions.Language

                        ' A single-vehicle printout is named after the default vehicle, as looked
                        ' up by Erm_FzgName.
                        Case "Deutsch" : prdEvaluation.DocumentName = "Auswertung_" & Erm_FzgName(MainOptions.DefVehID)
                        Case "English" : prdEvaluation.DocumentName = "Evaluation_" & Erm_FzgName(MainOptions.DefVehID)
                        Case Else : prdEvaluation.DocumentName = "Auswertung_" & Erm_FzgName(MainOptions.DefVehID)

                    End Select

                End If


                ' Direct Print from PrintDialog
                prdEvaluation.Print()


            End If
        Else
            Dim frmFullVers As New frmAdvertiseFullVersion

            ' Set Language depending tooltips
            Select Case MainOptions.Language

                Case "Deutsch" : frmFullVers.FunctionName = "Drucken"
                Case "English" : frmFullVers.FunctionName = "Print"
                Case Else : frmFullVers.FunctionName = "Drucken"

            End Select

            frmFullVers.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Only records the chart type and marks this button as selected, passing the other three and a
    ''' title built from the default vehicle name and the date range. It does not call DrawChart
    ''' itself.
    ''' </summary>
    Private Sub btnFuelConsumption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuelConsumption.Click
        Dim FahrzeugName As String = Erm_FzgName(MainOptions.DefVehID)

        ChartType = "FuelConsumption"

        Select Case MainOptions.Language

            Case "Deutsch" : Select_Button(btnFuelConsumption, New Button() {btnCostOverview, btnMileage, btnComparison}, "Auswertung...Kraftstoffverbrauch..." & FahrzeugName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
            Case "English" : Select_Button(btnFuelConsumption, New Button() {btnCostOverview, btnMileage, btnComparison}, "Evaluation...fuel consumption..." & FahrzeugName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
            Case Else : Select_Button(btnFuelConsumption, New Button() {btnCostOverview, btnMileage, btnComparison}, "Auswertung...Kraftstoffverbrauch..." & FahrzeugName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")

        End Select

    End Sub

End Class
