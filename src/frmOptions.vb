' Declares an options dialog with controls for saving and deleting notes, carrying over fixed
' costs, choosing units for mileage, fuel amount and consumption, and resetting vehicle column
' widths. Form-level fields hold options, categories, currencies, vehicle tables and vehicle IDs
' that any method of the class can share.
Imports System.Resources
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnDeleteNotes As System.Windows.Forms.Button
    Friend WithEvents chkSaveNotes As System.Windows.Forms.CheckBox

    Friend WithEvents chkCarryOverFixCost As System.Windows.Forms.CheckBox

    Friend WithEvents tabUnits As System.Windows.Forms.TabPage
    Friend WithEvents cmbUNConsumption As System.Windows.Forms.ComboBox
    Friend WithEvents lblUNConsumption As System.Windows.Forms.Label
    Friend WithEvents cmbUNFuelAmount As System.Windows.Forms.ComboBox
    Friend WithEvents lblUNFuelAmount As System.Windows.Forms.Label
    Friend WithEvents cmbUNMileage As System.Windows.Forms.ComboBox
    Friend WithEvents lblUNMilegae As System.Windows.Forms.Label
    Friend WithEvents btnUNReset As System.Windows.Forms.Button
    Friend WithEvents cmnOptVehHeader As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnResetColWidth As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Arrays stay Nothing until assigned; both DataTables exist, empty, from construction.
    ''' </summary>
    Dim TempOptions As Options
    Dim TempCategories() As Categ
    Dim TempCurrencies() As Waehr
    Dim TempTableVehicles As New DataTable
    Dim TempTableViewVehicles As New DataTable
    Dim RemoveVehID() As Integer
    Dim TempDLCateg() As String
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Dim Order_Categ As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only when disposing is true, and Finally runs the base
            ' Dispose even if components.Dispose throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
