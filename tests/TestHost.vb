' Helpers for the tests: a fresh data folder, and a watcher that answers the modal dialogs
' (message boxes and the program's own dialogs) that a job opens, so no test waits for a person.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestHost

    ''' <summary>Points HomePfad at a new, empty data folder and returns it.</summary>
    Public Function NewHome() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "co30-" & Guid.NewGuid().ToString("N"), "CarOrganizer")
        HomePfad = Folder & "/"
        Return HomePfad
    End Function

    ''' <summary>Creates and shows the program's main window on the current data folder.</summary>
    Public Function StartMain() As frmMain
        Dim Main As New frmMain
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

End Module

''' <summary>
''' While it lives, answers every modal window that opens: a handler registered for the form's type
''' gets it, a message box is recorded in Messages and answered with Answer, any other is closed.
''' </summary>
Public Class DialogWatcher
    Implements IDisposable

    Private WithEvents Clock As New Timer With {.Interval = 50}
    Private ReadOnly Handlers As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly Handled As New List(Of Form)
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Dialogs As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes

    Public Sub New()
        Clock.Start()
    End Sub

    Public Sub OnDialog(Of T As Form)(Handler As Action(Of T))
        Handlers(GetType(T)) = Sub(f) Handler(DirectCast(f, T))
    End Sub

    ''' <summary>Lets Handler answer the next file, print or colour dialog: Mono shows them all as CommonDialog's own form.</summary>
    Public Sub OnCommonDialog(Handler As Action(Of Form))
        Handlers(GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic)) = Handler
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        Handled.RemoveAll(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Not f.Modal OrElse Handled.Contains(f) Then Continue For
            Handled.Add(f)
            Dim Handler As Action(Of Form) = Nothing
            If Handlers.TryGetValue(f.GetType(), Handler) Then
                Dialogs.Add(f.GetType().Name)
                Handler(f)
            ElseIf f.GetType().Name.Contains("MessageBox") Then
                Dim Field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(Field Is Nothing, f.Text, CStr(Field.GetValue(f))))
                f.DialogResult = Answer
            Else
                Dialogs.Add(f.GetType().Name)
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
    End Sub

End Class
