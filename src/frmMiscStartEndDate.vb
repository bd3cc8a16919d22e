''' <summary>
''' Dialog for picking a start and end date: the caller sets ItemStartDate and ItemEndDate, Load
''' copies them into the two pickers, the ValueChanged handlers keep start no later than end, and OK
''' writes the picks back before closing. Cancel closes without writing. Caption texts follow
''' MainOptions.Language.
''' </summary>
Public Class frmMiscStartEndDate

    Private _ItemStartDate As Date
    Private _ItemEndDate As Date

    ''' <summary>
    ''' Typed String over a Date field, so values convert implicitly both ways, and a string that is
    ''' not a date throws on Set.
    ''' </summary>
    Public Property ItemStartDate() As String
        Get
            Return _ItemStartDate
        End Get
        Set(ByVal value As String)
            _ItemStartDate = value
        End Set
    End Property

    Public Property ItemEndDate() As String
        Get
            Return _ItemEndDate
        End Get
        Set(ByVal value As String)
            _ItemEndDate = value
        End Set
    End Property

    Private Sub frmMiscStartEndDate_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Set_Language_frmMiscStartEndDate()

        ' Setting start first can lift the end picker through its handler; setting end afterwards
        ' can then lower start if end is earlier.
        dtpStartDate.Value = ItemStartDate
        dtpEndDate.Value = ItemEndDate

    End Sub

    Private Sub dtpStartDate_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpStartDate.ValueChanged
        ' Example: end is the 5th and start moves to the 8th, so end becomes the 8th. Its handler
        ' then sees equal dates and stops.
        If dtpStartDate.Value > dtpEndDate.Value Then
            dtpEndDate.Value = dtpStartDate.Value
        End If
    End Sub

    Private Sub dtpEndDate_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpEndDate.ValueChanged
        If dtpStartDate.Value > dtpEndDate.Value Then
            dtpStartDate.Value = dtpEndDate.Value
        End If
    End Sub

    Private Sub btnAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles btnAbbrechen.Click
        ' The properties keep the caller's values.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        ItemStartDate = dtpStartDate.Value
        ItemEndDate = dtpEndDate.Value

        Me.Close()

    End Sub

    Private Sub Set_Language_frmMiscStartEndDate()
        Dim Language As String = ""

        Language = MainOptions.Language

        ' Any other value, empty included, falls to the German texts.
        If Language = "Deutsch" Then

            Me.Text = "Start- und Enddatum..."

            lblStartDate.Text = "Startdatum:"
            lblEndDate.Text = "Enddatum:"

            btnAbbrechen.Text = "Abbrechen"
        ElseIf Language = "English" Then

            Me.Text = "Start and end date..."

            lblStartDate.Text = "Start date:"
            lblEndDate.Text = "End date:"

            btnAbbrechen.Text = "Cancel"
        ElseIf Language = "Espanol" Then

            Me.Text = "Fecha de comienzo y final..."

            lblStartDate.Text = "Fecha de comienzo:"
            lblEndDate.Text = "Fecha final:"

            btnAbbrechen.Text = "Cancelar"
        Else

            Me.Text = "Start- und Enddatum..."

            lblStartDate.Text = "Startdatum:"
            lblEndDate.Text = "Enddatum:"

            btnAbbrechen.Text = "Abbrechen"
        End If

    End Sub

End Class
