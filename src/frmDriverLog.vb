' Declares the fields of a Windows Forms window for a driver log, with a tab control, date and
' time pickers, text boxes for start and end places, mileage, purpose and people visited, a data
' grid, and buttons. The controls are held as WithEvents fields so that methods with Handles
' clauses can receive their events. The constructor calls InitializeComponent. Dispose releases
' the components container before the base form. Beside the controls, the class keeps a DataTable,
' an integer array, four Boolean flags and a load flag as form-level state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDriverLog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents control field is Nothing until something assigns it, so InitializeComponent
    ''' must run before any member touches a control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only when disposing is True, that is, on explicit
            ' disposal; the IsNot Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new control to it moves any Handles-bound
    ''' handlers to that control.
    ''' </summary>
    Friend WithEvents tabDLMenu As System.Windows.Forms.TabControl
    Friend WithEvents tabHome As System.Windows.Forms.TabPage
    Friend WithEvents tabTools As System.Windows.Forms.TabPage
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents grpNewEntry As System.Windows.Forms.GroupBox
    Friend WithEvents dgvDLTable As System.Windows.Forms.DataGridView
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents dtpDLEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDLStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDLEnd As System.Windows.Forms.Label
    Friend WithEvents lblDLStart As System.Windows.Forms.Label
    Friend WithEvents lblPeopleVis As System.Windows.Forms.Label
    Friend WithEvents lblPurpose As System.Windows.Forms.Label
    Friend WithEvents txtPeopleVis As System.Windows.Forms.TextBox
    Friend WithEvents txtPurpose As System.Windows.Forms.TextBox
    Friend WithEvents dtpDLTimeStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDLTimeEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtMileageEnd As System.Windows.Forms.TextBox
    Friend WithEvents txtMileageStart As System.Windows.Forms.TextBox
    Friend WithEvents lblDLMileageEnd As System.Windows.Forms.Label
    Friend WithEvents lblDLMileageStart As System.Windows.Forms.Label
    Friend WithEvents cmbDLType As System.Windows.Forms.ComboBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents txtDLTo As System.Windows.Forms.TextBox
    Friend WithEvents lblDLTo As System.Windows.Forms.Label
    Friend WithEvents txtDLFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblDLFrom As System.Windows.Forms.Label
    Friend WithEvents cmnHeader As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnResetColWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnItemDown As System.Windows.Forms.Button
    Friend WithEvents btnItemUp As System.Windows.Forms.Button
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents ofdImportDriverLog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents spcPrintDriverLog As System.Windows.Forms.SplitContainer

    ''' <summary>
    ''' An array declared without bounds is Nothing, so indexing it before it is sized throws.
    ''' </summary>
    Dim ttpButtons() As ToolTip

    '======================================================================================================================================================
    ' Additional parts of code to access database:
    '======================================================================================================================================================
    Dim TableViewDriverLog As New DataTable
    '=========================================================================================================
    Dim LastSelectedDigits() As Integer = Nothing
    ''' <summary>
    ''' All four flags start False, one each for start location, destination, purpose and people
    ''' visited.
    ''' </summary>
    Dim NotShowRemarksStartLocation As Boolean = False
    Dim NotShowRemarksDestination As Boolean = False
    Dim NotShowRemarksPurpose As Boolean = False
    Dim NotShowRemarksPeopleVisited As Boolean = False

    ''' <summary>
    ''' This starts False and changes only when code assigns it, so it can tell events raised during
    ''' setup from later ones.
    ''' </summary>
    Dim FormLoadFinished As Boolean = False

End Class
