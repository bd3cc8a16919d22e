''' <summary>
''' Starts the main window on a new, empty data folder and checks that it registers itself as
''' FormMain, creates Preferences, fills its controls with defaults and reports the missing
''' Bemerkungen.xml in a message box.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowStartsOnAnEmptyDataFolder()
        NewHome()
        Using Watcher As New DialogWatcher, Main As frmMain = StartMain()
            Assert.Same(Main, FormMain)
            Assert.True(Directory.Exists(HomePfad & "Preferences"))
            Assert.Contains("Fuel", Main.cmbCategories.Items.Cast(Of Object).Select(Function(i) CStr(i)))
            Assert.Equal(MainOptions.DefPeriod, Main.cmbPeriod.SelectedIndex)
            Assert.Equal(5, Main.dgvMain.Columns.Count)
            Assert.Contains(Watcher.Messages, Function(m) m.Contains("Bemerkungen.xml"))
            Main.Close()
        End Using
    End Sub

End Class
