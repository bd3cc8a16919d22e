''' <summary>
''' Checks that in the free version a click on the period box shows the full-version advert, both in
''' the main window and in an evaluation window created directly with its chart type set. ClickOn
''' raises OnClick on the box's container with a point at the box's centre.
''' </summary>
Public Class JoinTests

    ''' <summary>Raises a left click on a control at the centre of Target, as a user's click would.</summary>
    Friend Shared Sub ClickOn(Clicked As Control, Target As Control)
        ' Target's Left and Top are relative to its parent, so the point is Target's centre only
        ' when Clicked is that parent.
        Dim Args As New MouseEventArgs(MouseButtons.Left, 1, Target.Left + Target.Width \ 2, Target.Top + Target.Height \ 2, 0)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Clicked, {Args})
    End Sub

    <Fact>
    Public Sub FreeVersionClickOnThePeriodBoxShowsTheAdvertInMainAndEvaluation()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Dim Shown As New List(Of String)
            Watcher.OnDialog(Of frmAdvertiseFullVersion)(Sub(f)
                                                             Shown.Add(f.FunctionName)
                                                             f.Close()
                                                         End Sub)
            Assert.False(MainOptions.FullVersion)
            ClickOn(Main.tabEval, Main.cmbPeriod)
            Application.DoEvents()
            Assert.Equal({"User defined period of time"}, Shown)

            Dim Evaluation As New frmEvaluation With {.ChartType = "FuelConsumption"}
            Evaluation.Show()
            ClickOn(Evaluation.tabView, Evaluation.cmbPeriod)
            Application.DoEvents()
            ' The second advert comes from the evaluation window, after the main window's.
            Assert.Equal(2, Shown.Count)
            Evaluation.Close()
            Main.Close()
        End Using
    End Sub

End Class
