<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'DECLARATIONS

#Region "Private Declarations"

    Dim ttpButtons() As ToolTip                 'Declaration array with tooltips for buttons

    'allow to change the begin and end date of the overview's summary
    Private StartDate As DateTime               'begin of the period
    ''' <summary>
    ''' Until assigned, both dates hold DateTime.MinValue, so a period built from them before they
    ''' are set would start at the earliest possible date.
    ''' </summary>
    Private EndDate As DateTime                 'end of the period

    Private NotShowRemarks As Boolean = False   'declare if remarks should be shown
    ''' <summary>
    ''' Starts False and stays so until set elsewhere, so it can tell apart events raised while the
    ''' form is still loading.
    ''' </summary>
    Private FormLoadFinished As Boolean = False 'declare if Formload is finished
#End Region

    ''' <summary>
    ''' InitializeComponent has to run first, because every control field below stays Nothing until
    ''' it has built them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the components throws,
        ' so the form's own handle and resources are released either way.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched. The components container can be Nothing when the designer
            ' created no components needing it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents btnComparison As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnFullVersion As System.Windows.Forms.Button
    Friend WithEvents spcPrintMain As System.Windows.Forms.SplitContainer
    Friend WithEvents spcMileage As System.Windows.Forms.SplitContainer
    Friend WithEvents spcComparison As System.Windows.Forms.SplitContainer
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnCurrCalc As System.Windows.Forms.Button
    Friend WithEvents btnCalculator As System.Windows.Forms.Button

End Class
