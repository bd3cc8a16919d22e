Imports System.Drawing.Printing
Public Class frmDriverLogPrint
    ''' <summary>
    ''' Start and end of the reporting period. The period handler passes them to
    ''' Determine_StartEndDates_DriverLog and Determine_TableViewDriverLog. The print and export
    ''' paths put them into the document name, the file name and the page title.
    ''' </summary>
    Private _StartDate As Date
    Private _EndDate As Date
    ''' <summary>
    ''' Mode switch compared against the literal values "Print" and "Export". It must be set before
    ''' the form loads, because Load and Set_Language_frmDriverLogPrint choose captions and the
    ''' visible logo panel from it, and btnPrint_Click branches on it. Any other value gives the
    ''' title "Fehler..." and a print button that does nothing past the data and column checks.
    ''' </summary>
    Private _PrintExport As String
    ''' <summary>
    ''' Checklist bound to dgvPrint, with a Boolean print flag in column 0 and a read-only name in
    ''' column 1. Row i stands for column i of TablePrintViewDriverLog, and this is how PrintPage
    ''' and Export_DriverLog map checked rows to data columns.
    ''' </summary>
    Private TablePrintColumns As New DataTable("PrintColumns")
    ''' <summary>
    ''' Log rows for the chosen period as returned by Determine_TableViewDriverLog. Columns 0 and 1
    ''' hold start and end as text in the form date|time.
    ''' </summary>
    Private TablePrintDriverLog As New DataTable("PrintDriverLog")
    ''' <summary>
    ''' Printable copy of TablePrintDriverLog in which the two combined date|time columns are split
    ''' into four. It is rebuilt on every period change, and PrintPage and Export_DriverLog read
    ''' only this table.
    ''' </summary>
    Private TablePrintViewDriverLog As New DataTable("PrintViewDriverLog")
    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date)
            _StartDate = value
        End Set
    End Property
    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set(ByVal value As Date)
            _EndDate = value
        End Set
    End Property
    Public Property PrintExport() As String
        Get
            Return _PrintExport
        End Get
        Set(ByVal value As String)
            _PrintExport = value
        End Set
    End Property
    ''' <summary>
    ''' Builds the column checklist from TableDriverLog and restores the saved checkbox states. It
    ''' then copies the main form's period choice, which in turn fills TablePrintViewDriverLog.
    ''' </summary>
    Private Sub frmDriverLogPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim CounterColumn As Integer = 0
        Dim newrowPrintColumns As DataRow = Nothing

        ' This runs first because it clears and refills cmbPeriod. Setting SelectedIndex on the
        ' next line then raises SelectedIndexChanged whenever the copied index differs from -1
        ' (the value after the clear), so the view table is built during Load. A copied -1 leaves
        ' the view table empty.
        Set_Language_frmDriverLogPrint()
        Me.cmbPeriod.SelectedIndex = FormDriverLog.cmbPeriod.SelectedIndex
        ' The export logo panel is moved onto the print logo panel's position, so whichever of the
        ' two is made visible below appears in the same place.
        Me.pnlLogoExport.Left = Me.pnlLogoPrint.Left
        Me.pnlLogoExport.Top = Me.pnlLogoPrint.Top
        'Sicherstellen, dass das richtige Panel sichtbar ist, Logo für Druck: pnlLogoPrint bzw. Export: pnlLogoExport!
        If Me.PrintExport = "Print" Then
            Me.pnlLogoPrint.Visible = True
            Me.pnlLogoExport.Visible = False
        Else
            Me.pnlLogoPrint.Visible = False
            Me.pnlLogoExport.Visible = True
        End If
        ' Replaces the table from the field initialiser, so the checklist always starts with no
        ' columns and no rows.
        TablePrintColumns = New DataTable("PrintColumns")
        'Tabelle für die Spalten erstellen...
        Select Case MainOptions.Language
            Case "Deutsch"
                TablePrintColumns.Columns.Add("Drucken")
                TablePrintColumns.Columns.Add("Spaltenname")
            Case "English"
                TablePrintColumns.Columns.Add("Print")
                TablePrintColumns.Columns.Add("Column name")
            Case Else
                TablePrintColumns.Columns.Add("Drucken")
                TablePrintColumns.Columns.Add("Spaltenname")
        End Select
        ' Column 0 becomes Boolean before any row is added, which makes the bound grid show it as
        ' a checkbox column.
        TablePrintColumns.Columns(0).DataType = GetType(Boolean)
        If Not IsNothing(TableDriverLog) Then
            If TableDriverLog.Columns.Count > 0 Then
                ' Every column of TableDriverLog gets one checklist row, and columns 0 and 1 each
                ' get a second, identical row, because the view table splits each of them into a
                ' date column and a time column. With the 10 columns the period handler expects,
                ' this yields 10 + 2 = 12 rows in the order col0, col0, col1, col1, col2 … col9,
                ' matching view columns 0 to 11.
                For CounterColumn = 0 To TableDriverLog.Columns.Count - 1
                    newrowPrintColumns = TablePrintColumns.NewRow
                    newrowPrintColumns(0) = True
                    newrowPrintColumns(1) = TableDriverLog.Columns(CounterColumn).ColumnName
                    TablePrintColumns.Rows.Add(newrowPrintColumns)
                    ' neue Zeile in die Übersicht einsetzen
                    If CounterColumn = 0 Then
                        newrowPrintColumns = TablePrintColumns.NewRow
                        newrowPrintColumns(0) = True
                        newrowPrintColumns(1) = TableDriverLog.Columns(CounterColumn).ColumnName
                        TablePrintColumns.Rows.Add(newrowPrintColumns)
                        ' neue Zeile in die Übersicht einsetzen
                    ElseIf CounterColumn = 1 Then
                        newrowPrintColumns = TablePrintColumns.NewRow
                        newrowPrintColumns(0) = True
                        newrowPrintColumns(1) = TableDriverLog.Columns(CounterColumn).ColumnName
                        TablePrintColumns.Rows.Add(newrowPrintColumns)
                        ' neue Zeile in die Übersicht einsetzen
                    End If
                Next
            End If
        End If
        ' Binding the table creates the grid columns. Width and ReadOnly are set afterwards, so
        ' only the checkbox column stays editable.
        Me.dgvPrint.DataSource = TablePrintColumns
        Me.dgvPrint.Columns(0).Width = 50
        Me.dgvPrint.Columns(1).Width = 135
        Me.dgvPrint.Columns(1).ReadOnly = True
        ' The saved flags and the four split labels are applied only when the list has exactly the
        ' 12 rows of the expected layout. Otherwise every row stays checked and rows 0 to 3 keep
        ' the raw TableDriverLog column names.
        If Me.dgvPrint.Rows.Count = 12 Then
            ' Each saved flag restores the checkbox at one fixed row position, so this order must
            ' match the order in which btnPrint_Click stores the flags back into MainOptions.
            Me.dgvPrint.Item(0, 0).Value = MainOptions.PrintStartDate
            Me.dgvPrint.Item(0, 1).Value = MainOptions.PrintStartTime
            Me.dgvPrint.Item(0, 2).Value = MainOptions.PrintEndDate
            Me.dgvPrint.Item(0, 3).Value = MainOptions.PrintEndTime
            Me.dgvPrint.Item(0, 4).Value = MainOptions.PrintStartLocation
            Me.dgvPrint.Item(0, 5).Value = MainOptions.PrintStartKm
            Me.dgvPrint.Item(0, 6).Value = MainOptions.PrintDestination
            Me.dgvPrint.Item(0, 7).Value = MainOptions.PrintEndKm
            Me.dgvPrint.Item(0, 8).Value = MainOptions.PrintKmDriven
            Me.dgvPrint.Item(0, 9).Value = MainOptions.PrintType
            Me.dgvPrint.Item(0, 10).Value = MainOptions.PrintPurpose
            Me.dgvPrint.Item(0, 11).Value = MainOptions.PrintPeopleVisited

            ' Rows 0 to 3 were named after the two combined columns. They are renamed to the
            ' captions of the four split columns of the view table.
            Select Case MainOptions.Language
                Case "Deutsch"
                    Me.dgvPrint.Item(1, 0).Value = "Startdatum"
                    Me.dgvPrint.Item(1, 1).Value = "Startzeit"
                    Me.dgvPrint.Item(1, 2).Value = "Ankunftsdatum"
                    Me.dgvPrint.Item(1, 3).Value = "Ankunftszeit"
                Case "English"
                    Me.dgvPrint.Item(1, 0).Value = "Start date"
                    Me.dgvPrint.Item(1, 1).Value = "Start time"
                    Me.dgvPrint.Item(1, 2).Value = "End date"
                    Me.dgvPrint.Item(1, 3).Value = "End time"
                Case Else
                    Me.dgvPrint.Item(1, 0).Value = "Startdatum"
                    Me.dgvPrint.Item(1, 1).Value = "Startzeit"
                    Me.dgvPrint.Item(1, 2).Value = "Ankunftsdatum"
                    Me.dgvPrint.Item(1, 3).Value = "Ankunftszeit"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the data behind printing and export for the period now selected. The dates are
    ''' determined from the combo box, the log rows are loaded into TablePrintDriverLog, and those
    ''' rows are then reshaped into TablePrintViewDriverLog.
    ''' </summary>
    Private Sub cmbPeriod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPeriod.SelectedIndexChanged
        Dim CounterPrintDriverLog As Integer
        Dim CounterColumns As Integer
        Dim rowPrintViewDriverLog As DataRow = Nothing
        Dim substringsdate() As String = Nothing
        'Datumsangaben ermitteln und setzen, um die Tabelle erzeugen zu können

        Determine_StartEndDates_DriverLog(Me.StartDate, Me.EndDate, Me.cmbPeriod, True)
        ' Reads the log rows between StartDate and EndDate into TablePrintDriverLog; everything
        ' below reshapes that result.
        Determine_TableViewDriverLog(Me.TablePrintDriverLog, Me.StartDate, Me.EndDate)
        If Not IsNothing(Me.TablePrintDriverLog) Then
            ' A new table is created each time, so the columns and rows of the previous period
            ' never mix with the new ones.
            TablePrintViewDriverLog = New DataTable
            Select Case MainOptions.Language
                Case "Deutsch"
                    TablePrintViewDriverLog.Columns.Add("Startdatum")
                    TablePrintViewDriverLog.Columns.Add("Startzeit")
                    TablePrintViewDriverLog.Columns.Add("Ankunftsdatum")
                    TablePrintViewDriverLog.Columns.Add("Ankunftszeit")
                Case "English"
                    TablePrintViewDriverLog.Columns.Add("Start date")
                    TablePrintViewDriverLog.Columns.Add("Start time")
                    TablePrintViewDriverLog.Columns.Add("End date")
                    TablePrintViewDriverLog.Columns.Add("End time")
                Case Else
                    TablePrintViewDriverLog.Columns.Add("Startdatum")
                    TablePrintViewDriverLog.Columns.Add("Startzeit")
                    TablePrintViewDriverLog.Columns.Add("Ankunftsdatum")
                    TablePrintViewDriverLog.Columns.Add("Ankunftszeit")
            End Select
            ' Only a 10-column source gets its columns 2 to 9 appended, giving 4 + 8 = 12 view
            ' columns, one per checklist row. For any other width the view holds just the four
            ' date and time columns.
            If Me.TablePrintDriverLog.Columns.Count = 10 Then
                For CounterColumns = 2 To Me.TablePrintDriverLog.Columns.Count - 1
                    Me.TablePrintViewDriverLog.Columns.Add(Me.TablePrintDriverLog.Columns(CounterColumns).Caption)
                Next
            End If
            If Me.TablePrintDriverLog.Rows.Count > 0 Then
                For CounterPrintDriverLog = 0 To Me.TablePrintDriverLog.Rows.Count - 1
                    rowPrintViewDriverLog = Me.TablePrintViewDriverLog.NewRow
                    ' Column 0 is split at "|" into date and time, so "a|b" yields the view values
                    ' "a" and "b". Column 1 is split the same way into the end date and end time.
                    substringsdate = Split(Me.TablePrintDriverLog.Rows(CounterPrintDriverLog).Item(0), "|")
                    rowPrintViewDriverLog.Item(0) = substringsdate(0)
                    rowPrintViewDriverLog.Item(1) = substringsdate(1)
                    substringsdate = Split(Me.TablePrintDriverLog.Rows(CounterPrintDriverLog).Item(1), "|")
                    rowPrintViewDriverLog.Item(2) = substringsdate(0)
                    rowPrintViewDriverLog.Item(3) = substringsdate(1)
                    If Me.TablePrintDriverLog.Columns.Count = 10 Then
                        For CounterColumns = 2 To Me.TablePrintDriverLog.Columns.Count - 1
                            ' Source column n lands in view column n + 2, because the two split
                            ' columns shift everything by two. For example, source column 5 goes
                            ' to view column 7.
                            rowPrintViewDriverLog.Item(CounterColumns + 2) = Me.TablePrintDriverLog.Rows(CounterPrintDriverLog).Item(CounterColumns)
                        Next
                    End If
                    Me.TablePrintViewDriverLog.Rows.Add(rowPrintViewDriverLog)
                Next
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks that there is data and at least one checked column, then either prints or exports.
    ''' The column flags in MainOptions are updated only after the user confirms the print or save
    ''' dialog.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim ZeileCounter As Integer
        Dim Result As MsgBoxResult = Nothing
        Dim PrintColumn As Boolean = False
        Dim Empty As Boolean = False

        ' Empty is set both when no view table exists and when it has no rows. PrintPage and
        ' Export_DriverLog are reached only while Empty stays False, which PrintPage depends on
        ' because it reads row Zeile without checking.
        If Not IsNothing(TablePrintViewDriverLog) Then
            If TablePrintViewDriverLog.Rows.Count = 0 Then
                Empty = True
            End If
        Else
            Empty = True
        End If
        If dgvPrint.Rows.Count > 0 Then
            ' The loop stops at the first checked row, since one checked column is enough to
            ' continue.
            For ZeileCounter = 0 To dgvPrint.Rows.Count - 1
                If dgvPrint.Item(0, ZeileCounter).Value = True Then
                    PrintColumn = True
                    Exit For
                End If
            Next
        End If
        If Empty = False Then
            If PrintColumn = True Then
                If PrintExport = "Print" Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            prdDriverLog.DocumentName = "Fahrtenbuch_"
                        Case "English"
                            prdDriverLog.DocumentName = "DriverLog_"
                        Case Else
                            prdDriverLog.DocumentName = "Fahrtenbuch_"
                    End Select
                    ' Landscape is set on the document before the dialog opens; PrintPage reads it
                    ' to swap paper width and height.
                    prdDriverLog.DefaultPageSettings.Landscape = True
                    ' The name gets the vehicle name and the period as yyyymmdd-yyyymmdd. Format
                    ' with "00" pads month and day, so month 3 becomes "03".
                    prdDriverLog.DocumentName = prdDriverLog.DocumentName & Erm_FzgName(MainOptions.DefVehID) & "_" & Me.StartDate.Year & Format(Me.StartDate.Month, "00") & Format(Me.StartDate.Day, "00") & "-" & Me.EndDate.Year & Format(Me.EndDate.Month, "00") & Format(Me.EndDate.Day, "00")
                    Me.dlgPrintDriverLog.Document = Me.prdDriverLog
                    ' ShowDialog returns a DialogResult that is stored as MsgBoxResult. Cancel has
                    ' the value 2 in both enums, which is what the comparison below relies on.
                    Result = Me.dlgPrintDriverLog.ShowDialog
                    If Result = MsgBoxResult.Cancel Then
                        Exit Sub
                    Else
                        ' The checkbox states are saved back row by row, in the same fixed order
                        ' Load reads them, before printing starts.
                        MainOptions.PrintStartDate = Me.dgvPrint.Item(0, 0).Value
                        MainOptions.PrintStartTime = Me.dgvPrint.Item(0, 1).Value
                        MainOptions.PrintEndDate = Me.dgvPrint.Item(0, 2).Value
                        MainOptions.PrintEndTime = Me.dgvPrint.Item(0, 3).Value
                        MainOptions.PrintStartLocation = Me.dgvPrint.Item(0, 4).Value
                        MainOptions.PrintStartKm = Me.dgvPrint.Item(0, 5).Value
                        MainOptions.PrintDestination = Me.dgvPrint.Item(0, 6).Value
                        MainOptions.PrintEndKm = Me.dgvPrint.Item(0, 7).Value
                        MainOptions.PrintKmDriven = Me.dgvPrint.Item(0, 8).Value
                        MainOptions.PrintType = Me.dgvPrint.Item(0, 9).Value
                        MainOptions.PrintPurpose = Me.dgvPrint.Item(0, 10).Value
                        MainOptions.PrintPeopleVisited = Me.dgvPrint.Item(0, 11).Value

                        ' Print raises PrintPage once per page until the handler sets HasMorePages
                        ' to False.
                        prdDriverLog.Print()
                        Me.Close()
                    End If
                ElseIf PrintExport = "Export" Then
                    ' If assigning the stored default path throws, the save dialog starts in the
                    ' user's Documents folder instead.
                    Try
                        Me.sfdExportDriverLog.InitialDirectory = MainOptions.DefaultPath
                    Catch ex As Exception
                        Me.sfdExportDriverLog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    End Try
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Me.sfdExportDriverLog.Filter = "CSV Dateien (*.csv)|*.csv"
                        Case "English"
                            Me.sfdExportDriverLog.Filter = "CSV Files (*.csv)|*.csv"
                        Case Else
                            Me.sfdExportDriverLog.Filter = "CSV Dateien (*.csv)|*.csv"
                    End Select
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Me.sfdExportDriverLog.FileName = "Fahrtenbuch_"
                        Case "English"
                            Me.sfdExportDriverLog.FileName = "DriverLog_"
                        Case Else
                            Me.sfdExportDriverLog.FileName = "Fahrtenbuch_"
                    End Select
                    Me.sfdExportDriverLog.FileName = Me.sfdExportDriverLog.FileName & Erm_FzgName(MainOptions.DefVehID) & "_" & Me.StartDate.Year & Format(Me.StartDate.Month, "00") & Format(Me.StartDate.Day, "00") & "-" & Me.EndDate.Year & Format(Me.EndDate.Month, "00") & Format(Me.EndDate.Day, "00")
                    Result = sfdExportDriverLog.ShowDialog
                    If Result = MsgBoxResult.Cancel Then
                        Exit Sub
                    Else
                        MainOptions.PrintStartDate = Me.dgvPrint.Item(0, 0).Value
                        MainOptions.PrintStartTime = Me.dgvPrint.Item(0, 1).Value
                        MainOptions.PrintEndDate = Me.dgvPrint.Item(0, 2).Value
                        MainOptions.PrintEndTime = Me.dgvPrint.Item(0, 3).Value
                        MainOptions.PrintStartLocation = Me.dgvPrint.Item(0, 4).Value
                        MainOptions.PrintStartKm = Me.dgvPrint.Item(0, 5).Value
                        MainOptions.PrintDestination = Me.dgvPrint.Item(0, 6).Value
                        MainOptions.PrintEndKm = Me.dgvPrint.Item(0, 7).Value
                        MainOptions.PrintKmDriven = Me.dgvPrint.Item(0, 8).Value
                        MainOptions.PrintType = Me.dgvPrint.Item(0, 9).Value
                        MainOptions.PrintPurpose = Me.dgvPrint.Item(0, 10).Value
                        MainOptions.PrintPeopleVisited = Me.dgvPrint.Item(0, 11).Value

                        ' Export_DriverLog writes only the checked columns to the file name chosen
                        ' in the dialog.
                        Export_DriverLog(Me.sfdExportDriverLog.FileName)
                        Me.Close()
                    End If
                End If
            Else
                ' Reached when data is present but no column is checked.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Bitte wählen Sie mindestens eine Spalte aus!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("Please select at least one column!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Bitte wählen Sie mindestens eine Spalte aus!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            End If
        Else
            ' With no data, the message names printing or export by mode; any value other than
            ' "Print" gets the export text.
            If PrintExport = "Print" Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Keine Daten zum Drucken verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("No data available for printing!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Keine Daten zum Drucken verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Keine Daten zum Export verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("No data available for export!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Keine Daten zum Export verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the form caption, label and button texts for the current language and mode, and refills
    ''' cmbPeriod.
    ''' </summary>
    Private Sub Set_Language_frmDriverLogPrint()
        Select Case MainOptions.Language
            Case "Deutsch"
                If PrintExport = "Print" Then
                    Me.Text = "Drucken..."
                    Me.lblPrintColumns.Text = "Spalten im Ausdruck..."
                    Me.btnPrint.Text = "Drucken"
                ElseIf PrintExport = "Export" Then
                    Me.Text = "Export (*.csv)..."
                    Me.lblPrintColumns.Text = "Spalten in Export Datei..."
                    Me.btnPrint.Text = "Weiter"
                Else
                    Me.Text = "Fehler..."
                End If
                Me.lblPeriod.Text = "Zeitraum:"
                ' The four period entries are added in a fixed order because Load copies a numeric
                ' index from FormDriverLog.cmbPeriod onto this list. Their position matters, not
                ' their text.
                Me.cmbPeriod.Items.Clear()
                Me.cmbPeriod.Items.Add("gewӓhlter Monat")
                Me.cmbPeriod.Items.Add("gewӓhltes Jahr")
                Me.cmbPeriod.Items.Add("alle Daten")
                Me.cmbPeriod.Items.Add("benutzerdefiniert")
                Me.btnCancel.Text = "Abbrechen"
            Case "English"
                If PrintExport = "Print" Then
                    Me.Text = "Print..."
                    Me.lblPrintColumns.Text = "Columns for print-out..."
                    Me.btnPrint.Text = "Print"
                ElseIf PrintExport = "Export" Then
                    Me.Text = "Export (*.csv)..."
                    Me.lblPrintColumns.Text = "Columns for export file..."
                    Me.btnPrint.Text = "Next"
                Else
                    Me.Text = "Fehler..."
                End If
                Me.lblPeriod.Text = "Period:"
                Me.cmbPeriod.Items.Clear()
                Me.cmbPeriod.Items.Add("selected month")
                Me.cmbPeriod.Items.Add("selected year")
                Me.cmbPeriod.Items.Add("all data")
                Me.cmbPeriod.Items.Add("user defined")
                Me.btnCancel.Text = "Cancel"
            ' Any language other than English falls back to the German texts, as in every other
            ' language switch of this form.
            Case Else
                If PrintExport = "Print" Then
                    Me.Text = "Drucken..."
                    Me.lblPrintColumns.Text = "Spalten im Ausdruck..."
                    Me.btnPrint.Text = "Drucken"
                ElseIf PrintExport = "Export" Then
                    Me.Text = "Export (*.csv)..."
                    Me.lblPrintColumns.Text = "Spalten in Export Datei..."
                    Me.btnPrint.Text = "Weiter"
                Else
                    Me.Text = "Fehler..."
                End If
                Me.lblPeriod.Text = "Zeitraum:"
                Me.cmbPeriod.Items.Clear()
                Me.cmbPeriod.Items.Add("gewӓhlter Monat")
                Me.cmbPeriod.Items.Add("gewӓhltes Jahr")
                Me.cmbPeriod.Items.Add("alle Daten")
                Me.cmbPeriod.Items.Add("benutzerdefiniert")
                Me.btnCancel.Text = "Abbrechen"
        End Select

    End Sub

    ''' <summary>
    ''' Draws one page: a grey title bar, the page number below the table area, the header row of
    ''' checked columns and as many log rows as fit. It then tells the PrintDocument whether another
    ''' page follows.
    ''' </summary>
    Private Sub prdDriverLog_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles prdDriverLog.PrintPage
        ' Static locals keep their values between PrintPage calls. Zeile is the next row to print
        ' and Seitenzähler the zero-based page number; both are reset only after the last row has
        ' been drawn.
        Static Zeile As Integer
        Static Seitenzähler As Integer
        Static Seitenende As Integer
        Dim hoehenKopfzeile As Single
        Dim hoehenInsgesamt As Single
        Dim PrintViewColumn As String = ""
        Dim Strings() As String = Nothing
        Dim Columns() As String = Nothing
        Dim drucken As Boolean = False

        Dim DocumentWidth As Integer
        Dim DocumentHeight As Integer

        Dim strTitle As String = ""

        Dim rTitle As Rectangle
        Dim rTabKopf As Rectangle

        Dim SigMarginLeft As Integer
        Dim SigMarginRight As Integer
        Dim SigMarginTop As Integer
        Dim SigMarginBottom As Integer

        Dim stftRechtsbündig As StringFormat

        Dim fntNormal As Font
        Dim fntBold As Font
        Dim fntText As Font
        Dim fntFooterTitle As Font
        Dim fntTitle As Font

        Dim penBlack As Pen

        Dim drwNormal As SolidBrush
        Dim drwGray As SolidBrush

        Dim ControlArray(7) As Single
        Dim ColumnStartX As Single
        Dim ZeilenCounter As Integer
        Dim ColumnStrings As Integer

        DocumentWidth = Me.prdDriverLog.DefaultPageSettings.PaperSize.Width
        DocumentHeight = Me.prdDriverLog.DefaultPageSettings.PaperSize.Height

        Dim SP1 As Single
        Dim string2 As String
        Dim HeightCurrentPage As Single
        Dim PrintMe As Single
        Dim PrintMe2 As Single

        ' PaperSize is given in portrait orientation, so width and height are swapped for
        ' landscape. A paper size of 850 by 1100 becomes a page 1100 wide and 850 high.
        If Me.prdDriverLog.DefaultPageSettings.Landscape = True Then
            SP1 = DocumentWidth
            DocumentWidth = DocumentHeight
            DocumentHeight = SP1
        End If

        SigMarginLeft = Me.prdDriverLog.DefaultPageSettings.Margins.Left
        SigMarginRight = Me.prdDriverLog.DefaultPageSettings.Margins.Right
        SigMarginTop = Me.prdDriverLog.DefaultPageSettings.Margins.Top
        SigMarginBottom = Me.prdDriverLog.DefaultPageSettings.Margins.Bottom

        ' The title bar spans the printable width and 5% of the page height. On the 1100 by 850
        ' page with margins of 100, it is 900 wide and 42 high (850 * 0.05 = 42.5, converted to
        ' Integer).
        rTitle = New Rectangle(SigMarginLeft, SigMarginTop, DocumentWidth - SigMarginLeft - SigMarginRight, DocumentHeight * 0.05)
        ' The table area starts 2% of the page height below the title and leaves 3% above the
        ' bottom margin for the page number. In the example its top is 100 + 42 + 17 = 159, and
        ' its height is 850 - 100 - 42 - 17 - 100 - 25.5 = 565.5, about 566.
        rTabKopf = New Rectangle(SigMarginLeft, SigMarginTop + (rTitle.Height + DocumentHeight * 0.02), rTitle.Width, DocumentHeight - SigMarginTop - rTitle.Height - DocumentHeight * 0.02 - SigMarginBottom - DocumentHeight * 0.03)

        fntText = New Font("Arial", 10, FontStyle.Regular)
        fntNormal = New Font("Arial", 12, FontStyle.Regular)
        fntBold = New Font("Arial", 12, FontStyle.Bold)
        fntFooterTitle = New Font("Arial", 14, FontStyle.Regular)
        fntTitle = New Font("Arial", 16, FontStyle.Bold)

        drwNormal = New SolidBrush(Color.Black)
        drwGray = New SolidBrush(Color.Gray)

        penBlack = New Pen(Color.Black)

        stftRechtsbündig = New StringFormat(StringFormatFlags.LineLimit)

        ' Collects the indices of checked checklist rows as text. Rows 0, 3 and 5 give ";0;3;5",
        ' Mid drops the leading separator to leave "0;3;5", and Split turns that into the index
        ' list.
        If dgvPrint.Rows.Count > 0 Then
            For ZeilenCounter = 0 To dgvPrint.Rows.Count - 1
                If dgvPrint.Item(0, ZeilenCounter).Value = True Then
                    PrintViewColumn = PrintViewColumn & ";" & CStr(ZeilenCounter)
                End If
            Next
        End If
        PrintViewColumn = Mid(PrintViewColumn, 2)
        Strings = Split(PrintViewColumn, ";")
        If Not IsNothing(Strings) Then
            ' Every selected column gets the same width, the printable width divided by the number
            ' of columns; for example, 900 / 3 = 300.
            ReDim ControlArray(UBound(Strings))
            ColumnStartX = DocumentWidth - SigMarginLeft - SigMarginRight
            For ZeilenCounter = 0 To UBound(Strings)
                ControlArray(ZeilenCounter) = (ColumnStartX * 1) / (UBound(Strings) + 1)
            Next
        End If

        ReDim Columns(UBound(Strings))
        For ZeilenCounter = 0 To UBound(Columns)
            ' Checklist row indices are used directly as column indices of
            ' TablePrintViewDriverLog, because row i of the checklist was built to stand for view
            ' column i.
            Columns(ZeilenCounter) = Me.TablePrintViewDriverLog.Columns(CInt(Strings(ZeilenCounter))).Caption
        Next
        ' Header row height as measured by Drucken_ZeilenHoehe_Ermitteln for these widths in the
        ' 12pt font. It is subtracted from the table area on every page.
        hoehenKopfzeile = Drucken_ZeilenHoehe_Ermitteln(ControlArray, Columns, fntNormal, sender, e)

        ' Sums the measured height of every data row to estimate the page count. A total of 1200
        ' in an area of 566 - 40 = 526 gives Seitenende = 1 + Floor(2.28) = 3.
        For ZeilenCounter = 0 To TablePrintViewDriverLog.Rows.Count - 1
            For ColumnStrings = 0 To UBound(Columns)
                Columns(ColumnStrings) = TablePrintViewDriverLog.Rows(ZeilenCounter).Item(CInt(Strings(ColumnStrings)))
            Next
            hoehenInsgesamt = hoehenInsgesamt + Drucken_ZeilenHoehe_Ermitteln(ControlArray, Columns, fntText, sender, e)
        Next
        Seitenende = 1 + Math.Floor(hoehenInsgesamt / (rTabKopf.Height - hoehenKopfzeile))
        ' The dates are joined using their default string conversion, so their format follows the
        ' current culture.
        string2 = Me.StartDate & "-" & Me.EndDate
        Select Case MainOptions.Language
            Case "Deutsch"
                strTitle = "Fahrtenbuch für " & Erm_FzgName(MainOptions.DefVehID) & " " & string2
            Case "English"
                strTitle = "Driver's log for " & Erm_FzgName(MainOptions.DefVehID) & " " & string2
            Case Else
                strTitle = "Fahrtenbuch für " & Erm_FzgName(MainOptions.DefVehID) & " " & string2
        End Select
        e.Graphics.FillRectangle(drwGray, rTitle)
        e.Graphics.DrawRectangle(penBlack, rTitle)

        ' The title is centred horizontally in the printable width and vertically in the title
        ' bar, using the measured size of the title text.
        e.Graphics.DrawString(strTitle, fntTitle, drwNormal, SigMarginLeft + (((DocumentWidth - SigMarginLeft - SigMarginRight) - e.Graphics.MeasureString(strTitle, fntTitle).Width) / 2), SigMarginTop + ((rTitle.Height - e.Graphics.MeasureString(strTitle, fntTitle).Height) / 2))

        Select Case MainOptions.Language
            Case "Deutsch"
                ' The page number, Seitenzähler + 1, is drawn at the left margin 1% of the page
                ' height below the table area.
                e.Graphics.DrawString("Seite " & Seitenzähler + 1, fntNormal, drwNormal, SigMarginLeft, rTabKopf.Bottom + (DocumentHeight * 0.01))
            Case "English"
                e.Graphics.DrawString("Page " & Seitenzähler + 1, fntNormal, drwNormal, SigMarginLeft, rTabKopf.Bottom + (DocumentHeight * 0.01))
            Case Else
                e.Graphics.DrawString("Seite " & Seitenzähler + 1, fntNormal, drwNormal, SigMarginLeft, rTabKopf.Bottom + (DocumentHeight * 0.01))
        End Select

        'Spalten-Kopf ausgeben
        For ZeilenCounter = 0 To UBound(Columns)
            ' Columns is refilled with the captions because the height loop above left the last
            ' row's values in it.
            Columns(ZeilenCounter) = Me.TablePrintViewDriverLog.Columns(CInt(Strings(ZeilenCounter))).Caption
        Next
        PrintMe = SigMarginLeft
        PrintMe2 = rTabKopf.Top
        ' The header row is drawn at the table area's top-left with the header flag set. PrintMe
        ' and PrintMe2 are the same variables passed to every row drawn below.
        Drucken_Zeile(PrintMe, PrintMe2, fntNormal, Columns, ControlArray, True, sender, e)
        ' Zeilen in die Tabelle
        HeightCurrentPage = 0
        ' Adds rows until the next one would reach the height left under the header. That row is
        ' neither drawn nor counted, so Zeile still points to it and the next page begins with it.
        Do
            For ColumnStrings = 0 To UBound(Columns)
                Columns(ColumnStrings) = TablePrintViewDriverLog.Rows(Zeile).Item(CInt(Strings(ColumnStrings)))
            Next
            HeightCurrentPage = HeightCurrentPage + Drucken_ZeilenHoehe_Ermitteln(ControlArray, Columns, fntText, sender, e)
            If HeightCurrentPage >= (rTabKopf.Height - hoehenKopfzeile) Then
                Exit Do
            End If
            Drucken_Zeile(PrintMe, PrintMe2, fntText, Columns, ControlArray, False, sender, e)
            Zeile = Zeile + 1
            ' Once the last row has been drawn, drucken marks the job as finished.
            If Zeile > TablePrintViewDriverLog.Rows.Count - 1 Then
                drucken = True
                Exit Do
            End If
        Loop
        ' Nächste Seite, falls vorhanden anweisen
        If drucken = True Then
            ' Resetting the statics lets the next print job start again at row 0 and page 1.
            ' Otherwise the page counter advances, and HasMorePages makes the PrintDocument call
            ' this handler again for the next page.
            Zeile = 0
            Seitenzähler = 0
            e.HasMorePages = False
        Else
            Seitenzähler = Seitenzähler + 1
            e.HasMorePages = True
        End If
        ' Fonts, brushes, pen and string format are created anew for each page and released here
        ' at its end.
        fntText.Dispose()
        fntNormal.Dispose()
        fntBold.Dispose()
        fntFooterTitle.Dispose()
        fntTitle.Dispose()
        drwNormal.Dispose()
        drwGray.Dispose()
        penBlack.Dispose()
        stftRechtsbündig.Dispose()
    End Sub
    ''' <summary>
    ''' Copies the checked columns of TablePrintViewDriverLog into a new table and hands that table
    ''' to Write_CSV with the chosen path.
    ''' </summary>
    Private Sub Export_DriverLog(ByVal Path As String)
        Dim ExportTable As New DataTable
        Dim ColumnCounter As Integer
        Dim ZeileCounter As Integer
        Dim newrowDriverLog As DataRow = Nothing

        If Not IsNothing(TablePrintViewDriverLog) Then
            ' Columns are selected only when the checklist has one row per view column, because
            ' checklist row i decides view column i. Otherwise the export table gets no columns.
            If TablePrintViewDriverLog.Columns.Count > 0 And dgvPrint.Rows.Count = TablePrintViewDriverLog.Columns.Count Then
                For ColumnCounter = 0 To TablePrintViewDriverLog.Columns.Count - 1
                    If dgvPrint.Item(0, ColumnCounter).Value = True Then
                        ExportTable.Columns.Add(TablePrintViewDriverLog.Columns(ColumnCounter).Caption)
                    End If
                Next
            End If
            If TablePrintViewDriverLog.Rows.Count > 0 Then
                For ZeileCounter = 0 To TablePrintViewDriverLog.Rows.Count - 1
                    newrowDriverLog = ExportTable.NewRow
                    For ColumnCounter = 0 To ExportTable.Columns.Count - 1
                        ' Values are looked up by column name. Each export column was created with
                        ' the caption of its view column, and Columns.Add with a name gives the
                        ' view columns matching names and captions, so the lookup finds the right
                        ' view column.
                        newrowDriverLog.Item(ColumnCounter) = TablePrintViewDriverLog.Rows(ZeileCounter).Item(ExportTable.Columns(ColumnCounter).ColumnName)
                    Next
                    ExportTable.Rows.Add(newrowDriverLog)
                Next
                ' Nothing is written when the period has no rows.
                Write_CSV(ExportTable, Path)
            End If
        End If
    End Sub
End Class
